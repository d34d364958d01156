' Shows the embedded readme text in a rich text box and saves a copy as Readme.txt beside the
' executable on load. It also toggles word wrap from the checkbox and passes clicked links to
' OpenWebAddress.
Imports System.IO, System.Windows.Forms
Public Class ReadmeForm
    Private Sub Readme_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.ResizeRedraw = True
        Me.AutoScaleMode = Windows.Forms.AutoScaleMode.Font
        RichBoxReadme.Text = My.Resources.Readme

        ' Any failure to write the copy, such as a read-only program folder, is ignored so the
        ' form still opens.
        Try
            File.WriteAllText(Path.GetDirectoryName(Application.ExecutablePath) & Path.DirectorySeparatorChar & "Readme.txt", My.Resources.Readme)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CheckBox_Wordwrap_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_Wordwrap.CheckedChanged
        RichBoxReadme.WordWrap = CheckBox_Wordwrap.Checked
    End Sub

    Private Sub RichBoxReadme_LinkClicked(sender As Object, e As LinkClickedEventArgs) Handles RichBoxReadme.LinkClicked
        ' An error from opening a link is shown in a message box instead of escaping the handler.
        Try
            OpenWebAddress(e.LinkText)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Confirmation", MessageBoxButtons.OK)
        End Try
    End Sub
    
    Private Sub Button_OK_Click(sender As Object, e As EventArgs) Handles Button_OK.Click
        Me.Close()
    End Sub
End Class
