Imports System.Reflection
Imports VPK_Viewer

''' <summary>
''' Runs the main form in the test's thread without showing it: MainForm_Load (and its self-check)
''' never runs, the tests call what the menus and the start call, and pump the thread's messages.
''' </summary>
Public Module Harness
    Public Function CallPrivate(target As Object, name As String, ParamArray args As Object()) As Object
        Dim method As MethodInfo = target.GetType().GetMethods(BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.NonPublic Or BindingFlags.Public).
            First(Function(m) m.Name = name AndAlso m.GetParameters().Length = args.Length)
        Try
            Return method.Invoke(target, args)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    Public Sub PumpUntil(condition As Func(Of Boolean), Optional seconds As Integer = 30)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        While Not condition() AndAlso watch.Elapsed.TotalSeconds < seconds
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        End While
        Application.DoEvents()
        Assert.True(condition(), "timed out")
    End Sub

    Public Function NewForm() As MainForm
        Dim form As New MainForm
        ' The designer checks Display Confirmation, which turns the setting on; the tests answer no dialog.
        m_showconfirmation = False
        CreateHandles(form)
        Return form
    End Function

    ''' <summary>
    ''' Shows the form as the program does, but without MainForm_Load, whose self-check would read the test runner:
    ''' the windows of controls hidden at the start are then made by the program, as in a user's run.
    ''' </summary>
    Public Function ShownForm() As MainForm
        Dim form As New MainForm
        m_showconfirmation = False
        RemoveHandler form.Load, DirectCast([Delegate].CreateDelegate(GetType(EventHandler), form, "MainForm_Load"), EventHandler)
        form.Show()
        Return form
    End Function

    ''' <summary>Hidden controls get their window handles as shown ones do, so their events run.</summary>
    Private Sub CreateHandles(control As Control)
        Dim handle As IntPtr = control.Handle
        For Each child As Control In control.Controls
            CreateHandles(child)
        Next
    End Sub

    ''' <summary>Opens a package file or folder the way a command-line argument opens it, and waits.</summary>
    Public Function Open(form As MainForm, source As String) As MainForm
        Assert.True(CallPrivate(form, "OpenSource", source))
        PumpUntil(Function() Not form.BackgroundWorkerLoad.IsBusy AndAlso form.FileToolStripMenuItem.Enabled AndAlso form.m_selthread Is Nothing)
        Return form
    End Function

    Public Function Items(form As MainForm) As String()
        Return form.ListViewFiles.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & "|" & i.SubItems(1).Text).ToArray
    End Function

    ''' <summary>Closes the first shown window of type T (and title) from inside its modal loop.</summary>
    Public Function CloseWhenShown(Of T As Form)(seen As Action(Of T), Optional title As String = Nothing) As Timer
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   Dim shown As T = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(f) f.Visible AndAlso (title Is Nothing OrElse f.Text = title))
                                   If shown Is Nothing Then Return
                                   timer.Stop()
                                   seen(shown)
                                   shown.Close()
                               End Sub
        timer.Start()
        Return timer
    End Function
End Module

''' <summary>Tests on a fresh sample package and folder, removed afterwards.</summary>
Public MustInherit Class SampleTests
    Implements IDisposable

    Protected ReadOnly dir As String = Sample.Write()

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(dir, True)
    End Sub
End Class
