Imports System.ComponentModel
Imports System.Drawing.Imaging

Namespace Frame

    ''' <summary>
    ''' The preview box: the LiveArea background at Opacity percent, the frame over it, the icon and
    ''' the five texts, and a warning line when a scan found suspicious code.
    ''' </summary>
    Public Class FrameBox
        Inherits Control

        ''' <summary>
        ''' Background picture; OnPaint stretches it over the whole client area, with its alpha
        ''' scaled by _opacity.
        ''' </summary>
        Private _image As Image
        Private _frame As Image
        Private _icon As Image
        Private _iconframe As Image
        ''' <summary>
        ''' The Opacity setter keeps this in 0 to 100, and OnPaint divides it by 100 to get the
        ''' alpha factor.
        ''' </summary>
        Private _opacity As Integer = 100
        ''' <summary>
        ''' While True, Redraw does nothing, so a batch of property sets costs a single repaint once
        ''' ResumeDrawing clears it.
        ''' </summary>
        Private _suspended As Boolean
        ''' <summary>
        ''' One string per corner or centre. A key exists only after its Text property has been set,
        ''' and GetText reports a missing key as an empty string.
        ''' </summary>
        Private _texts As New Dictionary(Of ContentAlignment, String)
        Private _warning As String = ""
        Private _fontcolor As Color = Color.Black
        Private _fontcoloroutline As Color = Color.White

        Public Sub New()
            ' Double buffering, with all painting done in WM_PAINT, keeps the layered images from
            ' flickering. ResizeRedraw repaints the whole box on resize, because every position in
            ' OnPaint is computed from the client size.
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
        End Sub

        Public Property Image As Image
            Get
                Return _image
            End Get
            Set(value As Image)
                _image = value : Redraw()
            End Set
        End Property

        Public Property Frame As Image
            Get
                Return _frame
            End Get
            Set(value As Image)
                _frame = value : Redraw()
            End Set
        End Property

        Public Property Icon As Image
            Get
                Return _icon
            End Get
            Set(value As Image)
                _icon = value : Redraw()
            End Set
        End Property

        Public Property IconFrame As Image
            Get
                Return _iconframe
            End Get
            Set(value As Image)
                _iconframe = value : Redraw()
            End Set
        End Property

        ''' <summary>Opacity of the background image, in percent (0 to 100).</summary>
        <DefaultValue(100)>
        Public Property Opacity As Integer
            Get
                Return _opacity
            End Get
            Set(value As Integer)
                ' Out-of-range values are clamped rather than rejected: 150 is stored as 100 and
                ' -5 as 0.
                _opacity = Math.Max(0, Math.Min(100, value)) : Redraw()
            End Set
        End Property

        ''' <summary>
        ''' These four plain properties do not call Redraw, so a change shows only at the next
        ''' repaint that something else causes.
        ''' </summary>
        Public Property BubbleStyleIcon As Boolean
        Public Property DrawIconFrame As Boolean
        Public Property Outline As Boolean
        Public Property RandomeFontColor As Boolean

        Public Property FontColor As Color
            Get
                Return _fontcolor
            End Get
            Set(value As Color)
                _fontcolor = value : Redraw()
            End Set
        End Property

        Public Property FontColorOutline As Color
            Get
                Return _fontcoloroutline
            End Get
            Set(value As Color)
                _fontcoloroutline = value : Redraw()
            End Set
        End Property

        Public Property TextCenter As String
            Get
                Return GetText(ContentAlignment.MiddleCenter)
            End Get
            Set(value As String)
                SetText(ContentAlignment.MiddleCenter, value)
            End Set
        End Property

        Public Property TextTopLeft As String
            Get
                Return GetText(ContentAlignment.TopLeft)
            End Get
            Set(value As String)
                SetText(ContentAlignment.TopLeft, value)
            End Set
        End Property

        Public Property TextTopRight As String
            Get
                Return GetText(ContentAlignment.TopRight)
            End Get
            Set(value As String)
                SetText(ContentAlignment.TopRight, value)
            End Set
        End Property

        Public Property TextBottomLeft As String
            Get
                Return GetText(ContentAlignment.BottomLeft)
            End Get
            Set(value As String)
                SetText(ContentAlignment.BottomLeft, value)
            End Set
        End Property

        Public Property TextBottomRight As String
            Get
                Return GetText(ContentAlignment.BottomRight)
            End Get
            Set(value As String)
                SetText(ContentAlignment.BottomRight, value)
            End Set
        End Property

        Public Property Warning As String
            Get
                Return _warning
            End Get
            Set(value As String)
                ' Nothing is stored as an empty string, so OnPaint can measure and test the
                ' warning without a null check.
                _warning = If(value, "") : Redraw()
            End Set
        End Property

        Private Function GetText(place As ContentAlignment) As String
            Return If(_texts.ContainsKey(place), _texts(place), "")
        End Function

        Private Sub SetText(place As ContentAlignment, value As String)
            ' The indexer assignment adds the key or overwrites it, so setting the same place
            ' again keeps one entry; Nothing becomes an empty string.
            _texts(place) = If(value, "") : Redraw()
        End Sub

        ''' <summary>Holds repaints until ResumeDrawing.</summary>
        Public Sub SuspendDrawing()
            _suspended = True
        End Sub

        ''' <summary>Repaints once with everything set since SuspendDrawing.</summary>
        Public Sub ResumeDrawing()
            _suspended = False
            Redraw()
        End Sub

        ''' <summary>Empties the background image, the texts and the warning.</summary>
        Public Sub Clean()
            ' The frame, icon and icon frame are kept; only the content tied to one archive is
            ' dropped.
            _image = Nothing
            _texts.Clear()
            _warning = ""
            Redraw()
        End Sub

        Private Sub Redraw()
            ' Skipped repaints are not queued; the Redraw that ResumeDrawing issues catches up.
            If _suspended Then Return
            ' Loading sets the preview from a worker thread; the repaint is queued on the UI thread.
            If IsHandleCreated AndAlso InvokeRequired Then
                ' BeginInvoke does not wait for the repaint. Before the handle exists, no invoke
                ' is attempted and Invalidate is called directly.
                BeginInvoke(New MethodInvoker(AddressOf Invalidate))
            Else
                Invalidate()
            End If
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            Dim area As Rectangle = ClientRectangle
            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias

            If _image IsNot Nothing Then
                Using attr As New ImageAttributes
                    ' Matrix33 scales the alpha channel, so Opacity 50 draws the background at
                    ' half its alpha. A new ColorMatrix starts as the identity, so the colours
                    ' stay unchanged.
                    attr.SetColorMatrix(New ColorMatrix With {.Matrix33 = _opacity / 100.0F})
                    ' The whole source image is stretched to the client rectangle, so its aspect
                    ' ratio follows the control rather than the picture.
                    g.DrawImage(_image, area, 0, 0, _image.Width, _image.Height, GraphicsUnit.Pixel, attr)
                End Using
            End If
            ' The frame is drawn after the background so it sits on top, always at full opacity.
            If _frame IsNot Nothing Then g.DrawImage(_frame, area)

            ' The icon is a square two fifths of the height, centred horizontally and one eighth
            ' of the height from the top: for a 300 by 200 box that is side 80 at (110, 25).
            Dim side As Integer = area.Height * 2 \ 5
            Dim iconrect As New Rectangle((area.Width - side) \ 2, area.Height \ 8, side, side)
            If _icon IsNot Nothing Then
                If BubbleStyleIcon Then
                    g.DrawImage(BubbleIconImage(_icon, iconrect.Size), iconrect)
                Else
                    g.DrawImage(_icon, iconrect)
                End If
                ' Inflate grows the rectangle by 4 pixels on every side, so an 80 pixel icon gets
                ' an 88 pixel frame; the frame is drawn only when an icon is present.
                If DrawIconFrame AndAlso _iconframe IsNot Nothing Then g.DrawImage(_iconframe, Rectangle.Inflate(iconrect, 4, 4))
            End If

            Dim color As Color = _fontcolor
            If RandomeFontColor AndAlso _image IsNot Nothing Then
                ' The background's middle pixel, inverted, so the text stands out from it.
                Dim back As Color = GetColor(_image, _image.Width \ 2, _image.Height \ 2)
                ' Each channel is subtracted from 255, so a middle pixel of (200, 50, 0) gives the
                ' text colour (55, 205, 255) at full alpha.
                color = Color.FromArgb(255 - back.R, 255 - back.G, 255 - back.B)
            End If
            ' The inset is 8 pixels at the left and right and 6 at the top and bottom; the four
            ' corner texts align to its edges.
            Dim margin As New Rectangle(8, 6, area.Width - 16, area.Height - 12)
            ' The centre text starts 6 pixels below the icon and may use the rest of the height
            ' down to the margin.
            DrawText(g, TextCenter, New Rectangle(margin.X, iconrect.Bottom + 6, margin.Width, margin.Bottom - iconrect.Bottom - 6), StringAlignment.Center, StringAlignment.Near, color)
            DrawText(g, TextTopLeft, margin, StringAlignment.Near, StringAlignment.Near, color)
            DrawText(g, TextTopRight, margin, StringAlignment.Far, StringAlignment.Near, color)
            DrawText(g, TextBottomLeft, margin, StringAlignment.Near, StringAlignment.Far, color)
            DrawText(g, TextBottomRight, margin, StringAlignment.Far, StringAlignment.Far, color)
            ' Measured by TextRenderer: under Mono a custom font (PrivateFontCollection) throws on Font.Height.
            Dim lineheight As Integer = TextRenderer.MeasureText(_warning, Font).Height
            ' The warning band is one line plus 4 pixels high and sits two lines plus 4 above the
            ' margin bottom. With a 200 high box and 15 pixel lines, margin bottom 194 gives a
            ' band from 160 to 179. It is drawn last, so it covers any other text there.
            DrawText(g, _warning, New Rectangle(margin.X, margin.Bottom - lineheight * 2 - 4, margin.Width, lineheight + 4), StringAlignment.Center, StringAlignment.Center, Color.Red)
        End Sub

        Private Sub DrawText(g As Graphics, text As String, rect As Rectangle, horizontal As StringAlignment, vertical As StringAlignment, color As Color)
            ' Empty texts draw nothing, and that includes unset places and an empty warning.
            If String.IsNullOrEmpty(text) Then Return
            Using format As New StringFormat With {.Alignment = horizontal, .LineAlignment = vertical}
                If Outline Then
                    Using outlinebrush As New SolidBrush(_fontcoloroutline)
                        ' The outline is the text drawn four times in the outline colour, each
                        ' copy shifted one pixel along a diagonal, before the main text is drawn
                        ' over them.
                        For Each offset As Point In {New Point(-1, -1), New Point(1, -1), New Point(-1, 1), New Point(1, 1)}
                            Dim shifted As Rectangle = rect
                            shifted.Offset(offset)
                            g.DrawString(text, Font, outlinebrush, shifted, format)
                        Next
                    End Using
                End If
                Using brush As New SolidBrush(color)
                    g.DrawString(text, Font, brush, rect, format)
                End Using
            End Using
        End Sub

    End Class

End Namespace
