''' <summary>
''' Dialog that collects a search string: Find copies the text box into FindString and closes,
''' Cancel sets FindString to empty and closes, so the caller reads FindString afterwards and treats
''' empty as no search. Find is enabled only while the text holds a character other than a space.
''' </summary>
Public Class FindForm

#Region "Attributes"
    ''' <summary>
    ''' Starts empty, so closing the form without either button also leaves FindString empty.
    ''' </summary>
    Private _findString As String = ""
#End Region


#Region "Properties"
    Public Property FindString() As String
        Get
            Return Me._findString
        End Get

        Set(ByVal value As String)
            Me._findString = value
        End Set
    End Property
#End Region

#Region "Functions"
    Private Sub FindForm_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Me.ResizeRedraw = True
        'Image scales properly
        Me.AutoScaleMode = Windows.Forms.AutoScaleMode.Font

        Me.Icon = Functions.ImageToIcon(My.Resources.search, 0, 0)
    End Sub

#End Region

#Region "Events"
    Private Sub ButtonFind_Click(sender As Object, e As System.EventArgs) Handles ButtonFind.Click
        Me.FindString = Me.TextBoxFind.Text
        Me.Close()
    End Sub

    Private Sub ButtonCancel_Click(sender As Object, e As System.EventArgs) Handles ButtonCancel.Click
        Me.FindString = ""
        Me.Close()
    End Sub

    Private Sub TextBoxFind_TextChanged(sender As Object, e As System.EventArgs) Handles TextBoxFind.TextChanged
        If Not TextBoxFind.Text = "" Then
            ' Only spaces are stripped, so "   " disables Find while text of tabs still enables
            ' it.
            If Not TextBoxFind.Text.Replace(" ", "").Length <= 0 Then
                Me.ButtonFind.Enabled = True
            Else
                Me.ButtonFind.Enabled = False
            End If
        Else
            Me.ButtonFind.Enabled = False
        End If
    End Sub

#End Region

End Class
