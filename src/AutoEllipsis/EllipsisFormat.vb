' Ellipsis placements 0–3; Path and Word use separate higher bits.
Namespace AutoEllipsis
	Public Enum EllipsisFormat
		None
		AtEnd
		AtStart
		AtMiddle
		Path = 8
		Word = 16
	End Enum
End Namespace
