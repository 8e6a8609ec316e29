Namespace ToDoNS
    ''' <summary>
    ''' One to-do on the desktop: a small borderless window, on top and out of the taskbar, that
    ''' shows the description and sizes itself to it. Its menu edits, finishes or removes the
    ''' to-do; dragging it with the left button reports the mouse's movement.
    ''' </summary>
    Public Class ToDoNote
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' These four events are how the note reports every user action. The note changes no list,
        ''' file or other note itself, so whoever shows it must handle them to edit, complete,
        ''' remove or move the to-do.
        ''' </summary>
        Public Event UserGoesToEdit(ByVal entry As ToDoType)
        Public Event ToDoMarkedAsDone(ByVal entry As ToDoType)
        Public Event ToDoRemoved(ByVal entry As ToDoType)
        Public Event FormMovedByUser(ByVal deltax As Integer, ByVal deltay As Integer)

        Friend WithEvents mnuEdit As System.Windows.Forms.MenuItem
        Friend WithEvents mnuDone As System.Windows.Forms.MenuItem
        Friend WithEvents mnuRemove As System.Windows.Forms.MenuItem
        Private _entry As ToDoType
        ' The mouse's screen position at the last drag step.
        Private _lastMouse As Point

        Public Sub New(ByVal entry As ToDoType, ByVal aFont As Font, ByVal aColor As Color)
            MyBase.New()
            _entry = entry
            Me.mnuEdit = New System.Windows.Forms.MenuItem("Edit")
            Me.mnuDone = New System.Windows.Forms.MenuItem("Done")
            Me.mnuRemove = New System.Windows.Forms.MenuItem("Remove")
            Me.ContextMenu = New System.Windows.Forms.ContextMenu(New System.Windows.Forms.MenuItem() {Me.mnuEdit, Me.mnuDone, Me.mnuRemove})
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
            Me.ShowInTaskbar = False
            Me.TopMost = True
            Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
            Me.BackColor = SystemColors.Info
            Me.ToDoFont = aFont
            Me.ToDoColor = aColor
        End Sub

        Public ReadOnly Property UnderlayingEntry() As ToDoType
            Get
                Return _entry
            End Get
        End Property

        Public Property ToDoFont() As Font
            Get
                Return Me.Font
            End Get
            Set(ByVal Value As Font)
                Me.Font = Value
                ' The extra 10 by 6 pixels match the 5,3 drawing origin in Paint, leaving a margin
                ' of 5 pixels on the left and right and 3 pixels on the top and bottom. For
                ' example, a description measuring 80 by 15 gives a client area of 90 by 21.
                Me.ClientSize = TextRenderer.MeasureText(_entry.ToDoDescription, Value) + New Size(10, 6)
                Me.Invalidate()
            End Set
        End Property

        Public Property ToDoColor() As Color
            Get
                Return Me.ForeColor
            End Get
            Set(ByVal Value As Color)
                Me.ForeColor = Value
                Me.Invalidate()
            End Set
        End Property

        Private Sub ToDoNote_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
            TextRenderer.DrawText(e.Graphics, _entry.ToDoDescription, Me.Font, New Point(5, 3), Me.ForeColor)
        End Sub

        Private Sub ToDoNote_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
            ' The press point is turned from client into screen coordinates by adding the window's
            ' position. The next move then measures against the same frame even if the window has
            ' moved in between.
            _lastMouse = New Point(Me.Left + e.X, Me.Top + e.Y)
        End Sub

        Private Sub ToDoNote_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
            ' A move without the left button reports nothing and leaves _lastMouse as it was.
            If e.Button = MouseButtons.Left Then
                Dim mouse As New Point(Me.Left + e.X, Me.Top + e.Y)
                ' The delta is measured from the last step, not from the press. With Left at 100,
                ' a press at X=10 stores 110; a move to X=40 gives 140, so deltax is 30.
                RaiseEvent FormMovedByUser(mouse.X - _lastMouse.X, mouse.Y - _lastMouse.Y)
                _lastMouse = mouse
            End If
        End Sub

        Private Sub mnuEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEdit.Click
            RaiseEvent UserGoesToEdit(_entry)
        End Sub

        Private Sub mnuDone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDone.Click
            ' The event is raised before Close, so handlers run while the note is still open.
            RaiseEvent ToDoMarkedAsDone(_entry)
            Me.Close()
        End Sub

        Private Sub mnuRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRemove.Click
            RaiseEvent ToDoRemoved(_entry)
            Me.Close()
        End Sub
    End Class
End Namespace
