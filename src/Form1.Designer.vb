<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

	'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuMainForm As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents txtHotkeyShowHide As System.Windows.Forms.TextBox
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents tbSettings As System.Windows.Forms.TabPage
    Friend WithEvents btnColor As System.Windows.Forms.Button
    Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
    Friend WithEvents btnFont As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tbToDo As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtToDoDescription As System.Windows.Forms.TextBox
    Friend WithEvents txtHotkeyShowMainWindow As System.Windows.Forms.TextBox
    Friend WithEvents txtSeeAlso As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnOpenFile As System.Windows.Forms.Button
    Friend WithEvents txtComment As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TrackBar2 As System.Windows.Forms.TrackBar
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.mnuMainForm = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuAbout = New System.Windows.Forms.MenuItem
        Me.mnuExit = New System.Windows.Forms.MenuItem
        Me.FontDialog1 = New System.Windows.Forms.FontDialog
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tbToDo = New System.Windows.Forms.TabPage
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtToDoDescription = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtComment = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtSeeAlso = New System.Windows.Forms.TextBox
        Me.btnOpenFile = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.TrackBar2 = New System.Windows.Forms.TrackBar
        Me.btnAdd = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnExit = New System.Windows.Forms.Button
        Me.tbSettings = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnFont = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.btnColor = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.TrackBar1 = New System.Windows.Forms.TrackBar
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtHotkeyShowMainWindow = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtHotkeyShowHide = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.TabControl1.SuspendLayout()
        Me.tbToDo.SuspendLayout()
        CType(Me.TrackBar2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbSettings.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenu = Me.ContextMenu1
        Me.NotifyIcon1.Icon = Me.Icon
        Me.NotifyIcon1.Text = "Cactusus"
        Me.NotifyIcon1.Visible = True
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuMainForm, Me.MenuItem1, Me.mnuAbout, Me.mnuExit})
        '
        'mnuMainForm
        '
        Me.mnuMainForm.Index = 0
        Me.mnuMainForm.Text = "Show"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 1
        Me.MenuItem1.Text = "-"
        '
        'mnuAbout
        '
        Me.mnuAbout.Index = 2
        Me.mnuAbout.Text = "About"
        '
        'mnuExit
        '
        Me.mnuExit.Index = 3
        Me.mnuExit.Text = "Exit"
        '
        'FontDialog1
        '
        Me.FontDialog1.ShowApply = True
        '
        'Timer1
        '
        Me.Timer1.Interval = 50
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tbToDo)
        Me.TabControl1.Controls.Add(Me.tbSettings)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.TabIndex = 0
        '
        'tbToDo
        '
        Me.tbToDo.Controls.Add(Me.Label1)
        Me.tbToDo.Controls.Add(Me.txtToDoDescription)
        Me.tbToDo.Controls.Add(Me.Label2)
        Me.tbToDo.Controls.Add(Me.txtComment)
        Me.tbToDo.Controls.Add(Me.Label4)
        Me.tbToDo.Controls.Add(Me.txtSeeAlso)
        Me.tbToDo.Controls.Add(Me.btnOpenFile)
        Me.tbToDo.Controls.Add(Me.Label8)
        Me.tbToDo.Controls.Add(Me.TrackBar2)
        Me.tbToDo.Controls.Add(Me.btnAdd)
        Me.tbToDo.Controls.Add(Me.btnSave)
        Me.tbToDo.Controls.Add(Me.btnExit)
        Me.tbToDo.Name = "tbToDo"
        Me.tbToDo.Text = "To Do"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(200, 16)
        Me.Label1.Text = "Description:"
        '
        'txtToDoDescription
        '
        Me.txtToDoDescription.Location = New System.Drawing.Point(8, 24)
        Me.txtToDoDescription.Name = "txtToDoDescription"
        Me.txtToDoDescription.Size = New System.Drawing.Size(330, 20)
        Me.txtToDoDescription.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(200, 16)
        Me.Label2.Text = "Comment:"
        '
        'txtComment
        '
        Me.txtComment.Location = New System.Drawing.Point(8, 68)
        Me.txtComment.Name = "txtComment"
        Me.txtComment.Size = New System.Drawing.Size(330, 20)
        Me.txtComment.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 96)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(200, 16)
        Me.Label4.Text = "See also:"
        '
        'txtSeeAlso
        '
        Me.txtSeeAlso.Location = New System.Drawing.Point(8, 112)
        Me.txtSeeAlso.Name = "txtSeeAlso"
        Me.txtSeeAlso.Size = New System.Drawing.Size(296, 20)
        Me.txtSeeAlso.TabIndex = 2
        '
        'btnOpenFile
        '
        Me.btnOpenFile.Location = New System.Drawing.Point(308, 111)
        Me.btnOpenFile.Name = "btnOpenFile"
        Me.btnOpenFile.Size = New System.Drawing.Size(30, 22)
        Me.btnOpenFile.TabIndex = 3
        Me.btnOpenFile.Text = "..."
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 140)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(200, 16)
        '
        'TrackBar2
        '
        Me.TrackBar2.Location = New System.Drawing.Point(8, 156)
        Me.TrackBar2.Maximum = 5
        Me.TrackBar2.Minimum = 1
        Me.TrackBar2.Name = "TrackBar2"
        Me.TrackBar2.Size = New System.Drawing.Size(330, 45)
        Me.TrackBar2.TabIndex = 4
        Me.TrackBar2.Value = 3
        '
        'btnAdd
        '
        Me.btnAdd.Enabled = False
        Me.btnAdd.Location = New System.Drawing.Point(8, 208)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.TabIndex = 5
        Me.btnAdd.Text = "Add"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(8, 208)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.TabIndex = 6
        Me.btnSave.Text = "Save"
        Me.btnSave.Visible = False
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(263, 208)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.TabIndex = 7
        Me.btnExit.Text = "Exit"
        '
        'tbSettings
        '
        Me.tbSettings.Controls.Add(Me.GroupBox1)
        Me.tbSettings.Controls.Add(Me.Label7)
        Me.tbSettings.Controls.Add(Me.Label9)
        Me.tbSettings.Controls.Add(Me.txtHotkeyShowMainWindow)
        Me.tbSettings.Controls.Add(Me.Label10)
        Me.tbSettings.Controls.Add(Me.Label11)
        Me.tbSettings.Controls.Add(Me.txtHotkeyShowHide)
        Me.tbSettings.Controls.Add(Me.Label12)
        Me.tbSettings.Name = "tbSettings"
        Me.tbSettings.Text = "Settings"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.btnFont)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.btnColor)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.TrackBar1)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(330, 112)
        Me.GroupBox1.Text = "Notes"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 16)
        Me.Label3.Text = "Font:"
        '
        'btnFont
        '
        Me.btnFont.Location = New System.Drawing.Point(72, 20)
        Me.btnFont.Name = "btnFont"
        Me.btnFont.TabIndex = 0
        Me.btnFont.Text = "Font..."
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(168, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 16)
        Me.Label5.Text = "Color:"
        '
        'btnColor
        '
        Me.btnColor.Location = New System.Drawing.Point(232, 20)
        Me.btnColor.Name = "btnColor"
        Me.btnColor.TabIndex = 1
        Me.btnColor.Text = "Color..."
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 60)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(60, 16)
        Me.Label6.Text = "Opacity:"
        '
        'TrackBar1
        '
        Me.TrackBar1.Location = New System.Drawing.Point(72, 56)
        Me.TrackBar1.Maximum = 100
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.Size = New System.Drawing.Size(250, 45)
        Me.TrackBar1.TabIndex = 2
        Me.TrackBar1.TickFrequency = 10
        Me.TrackBar1.Value = 99
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 128)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(150, 16)
        Me.Label7.Text = "Show main window:"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(160, 128)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(90, 16)
        Me.Label9.Text = "Windows key +"
        '
        'txtHotkeyShowMainWindow
        '
        Me.txtHotkeyShowMainWindow.Location = New System.Drawing.Point(252, 125)
        Me.txtHotkeyShowMainWindow.Name = "txtHotkeyShowMainWindow"
        Me.txtHotkeyShowMainWindow.Size = New System.Drawing.Size(86, 20)
        Me.txtHotkeyShowMainWindow.TabIndex = 1
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 156)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(150, 16)
        Me.Label10.Text = "Show/hide notes:"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(160, 156)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(90, 16)
        Me.Label11.Text = "Windows key +"
        '
        'txtHotkeyShowHide
        '
        Me.txtHotkeyShowHide.Location = New System.Drawing.Point(252, 153)
        Me.txtHotkeyShowHide.Name = "txtHotkeyShowHide"
        Me.txtHotkeyShowHide.Size = New System.Drawing.Size(86, 20)
        Me.txtHotkeyShowHide.TabIndex = 2
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(8, 184)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(330, 32)
        Me.Label12.Text = "Press a key in a box to set its hotkey; Back or Escape clears the box."
        '
        'Form1
        '
        Me.ClientSize = New System.Drawing.Size(354, 270)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Text = "Cactusus"
        Me.TabControl1.ResumeLayout(False)
        Me.tbToDo.ResumeLayout(False)
        CType(Me.TrackBar2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbSettings.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
