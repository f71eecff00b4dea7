Option Strict Off
Option Explicit On
Imports HgCo.WindowsLive.SkyDrive
Imports System.Runtime.InteropServices


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


#Region " Windows フォーム デザイナで生成されたコード "

    ''' <summary>
    ''' The attribute makes the debugger step over this constructor.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' The base Form must be built before InitializeComponent creates the controls. Until that
        ' call, every WithEvents field below is Nothing.
        MyBase.New()

        InitializeComponent()

    End Sub
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Owned components are disposed only on the explicit Dispose path. When disposing is
            ' False, as on the finalizer path, other managed objects may already be finalized, so
            ' they are left alone.
            If disposing Then
                ' components can be Nothing when no component was added to a container, and
                ' calling Dispose on Nothing would throw a NullReferenceException.
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            ' MyBase.Dispose is in Finally so the form itself is still disposed even if disposing
            ' a component throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' Anything added to this container is disposed together with the form in Dispose.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new control to one of them moves its
    ''' Handles-clause handlers from the old instance to the new one.
    ''' </summary>
    Friend WithEvents DTP2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents grpResist As System.Windows.Forms.GroupBox
    Friend WithEvents DTP1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnFResist As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtCreateUser As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents btnResist As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnRef As System.Windows.Forms.Button
    Friend WithEvents txtFilePath As System.Windows.Forms.TextBox
    Friend WithEvents lblNote As System.Windows.Forms.Label
    Friend WithEvents txtItem1 As System.Windows.Forms.TextBox
    Friend WithEvents lblCnt As System.Windows.Forms.Label
    Friend WithEvents chkRepeat As System.Windows.Forms.CheckBox
    Friend WithEvents FBD1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents txtitem2 As System.Windows.Forms.TextBox
    Friend WithEvents cmbSmode As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSearchKey As System.Windows.Forms.ComboBox
    Friend WithEvents btnDisp As System.Windows.Forms.Button
    Friend WithEvents btnEnd As System.Windows.Forms.Button
    Friend WithEvents btnApp As System.Windows.Forms.Button
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents btnSetup As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents grpSearch As System.Windows.Forms.GroupBox
    Friend WithEvents lblSearchKey As System.Windows.Forms.Label
    Friend WithEvents lblSearchMode As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblFromTo As System.Windows.Forms.Label

    Friend WithEvents GView1 As System.Windows.Forms.DataGridView
    Friend WithEvents FD1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents grpControl As System.Windows.Forms.GroupBox
    Friend WithEvents btnWait As System.Windows.Forms.Button
    Friend WithEvents lblEscape As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents pbar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents UpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblSecond As System.Windows.Forms.Label
    Friend WithEvents TV1 As ThumbViewerControl.ThumbViewer
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents chkDisp As System.Windows.Forms.CheckBox
    Friend WithEvents txtUpTitle As System.Windows.Forms.TextBox
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblID As System.Windows.Forms.Label
    Friend WithEvents txtFirstMSG As System.Windows.Forms.TextBox
    Friend WithEvents CMS1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents txtMItem1 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmbMItem1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents txtMItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents txtMItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SFD1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents lblConSky As System.Windows.Forms.Label
#End Region

End Class
