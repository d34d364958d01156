Partial Public Class MainForm
    Inherits Form

End Class
