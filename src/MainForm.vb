' Partial main form that disposes the designer's component container, declares menu and button
' controls with WithEvents, and holds a thread reference, a shared string buffer and several
' string fields; the constructor calls InitializeComponent.
Imports System.Text
Imports System.ComponentModel
Imports System.Threading
Imports System.Runtime.InteropServices
Imports LibVPK
Imports System.Security

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    'Form revoit la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Release the components only on an explicit Dispose (disposing True), and only if the
            ' container was ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This sits in Finally so the base form's cleanup still runs even if disposing the
            ' container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer
    Friend WithEvents FindFilesFoldersToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RenameToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator17 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator16 As ToolStripSeparator
    Friend WithEvents ButtonInfos As Button

    Public m_selthread As Thread = Nothing
    ''' <summary>
    ''' Shared, so one builder serves every MainForm instance; it stays Nothing until something
    ''' assigns it.
    ''' </summary>
    Private Shared loadingdb As StringBuilder

    Private livearea_background As String
    ''' <summary>
    ''' Store the current Startup image
    ''' </summary>
    Private startup_image As String
    Private UpdateChecker_Msg As String
    Private UpdateChecker_MsgLink As String

    Public Sub New()
        InitializeComponent()
    End Sub
End Class
