''' <summary>
''' The about box: the program's name and version, and OK to close it.
''' </summary>
Public Class frmAbout
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button

    Public Sub New()
        MyBase.New()
        Me.lblVersion = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblVersion
        '
        Me.lblVersion.Location = New System.Drawing.Point(12, 16)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(250, 20)
        ' The version is read at run time from the application's product version, so this text
        ' needs no edit when that version changes.
        Me.lblVersion.Text = "Cactusus, version: " & Application.ProductVersion
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(187, 48)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Text = "OK"
        '
        'frmAbout
        '
        Me.AcceptButton = Me.btnOK
        ' btnOK needs no Click handler. Its DialogResult of OK closes a ShowDialog call with that
        ' result, and as AcceptButton it does the same when Enter is pressed.
        Me.ClientSize = New System.Drawing.Size(274, 83)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAbout"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "About Cactusus"
        Me.ResumeLayout(False)
    End Sub
End Class
