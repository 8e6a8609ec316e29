Option Strict On
Option Explicit On 

Imports todo.ToDoNS
Imports System.Runtime.InteropServices

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'forms collection , displayed on the screen
	Dim NoteForms As New Microsoft.VisualBasic.Collection
	' the global static manager object , responsible for saving and loading ToDo's	
	Dim EntryManager As New EntryManagerClass
	''' <summary>
	''' Form-level loop variable shared by every For Each over NoteForms, not a per-call local.
	''' </summary>
	Dim frm As ToDoNote
	Dim _currentToDo As ToDoType
	Dim fade As FadeMode = FadeMode.fadeout
	''' <summary>
	''' Holds only the most recently created note; events from every note are wired with AddHandler
	''' in AddToDoForm instead.
	''' </summary>
	Private WithEvents fnote As ToDoNote



	''' <summary>
	''' Chooses what Timer1_Tick does: fadein lowers opacity and hides the window at 0, fadeout
	''' raises it to 1, and fadeshutdown lowers it and ends the process at 0.
	''' </summary>
	Enum FadeMode As Integer
		fadeout = 0
		fadein = 1
		fadeshutdown = 2
	End Enum
	''' <summary>
	''' True after the show/hide hotkey has pushed the notes behind other windows; the next press
	''' brings them forward again.
	''' </summary>
	Dim todohided As Boolean = False

	Public Sub New()
		MyBase.New()


		InitializeComponent()

	End Sub

    Shared Sub Main()
        ' The message loop runs until End is reached, since every close of this form is cancelled
        ' in OnClosing.
        Application.Run(New Form1)
    End Sub

	Protected Overrides Sub WndProc(ByRef m As Message)

		Select Case m.Msg
			' 786 is 0x312; the high word of LParam carries the virtual-key code, e.g. LParam
			' 0x00510008 gives 0x51, the Q key, which is compared with the two stored hotkeys.
			Case 786		'WM_HOTKEY
				Dim hotkey As Long = (m.LParam.ToInt32 \ 65536) And &HFFFFL
                If hotkey = AppSettings.HotkeyShowHide Then
					' Toggle: the first press clears TopMost and sends each note back; the next
					' restores TopMost and brings them forward.
					If todohided = True Then
						For Each frm In NoteForms
							frm.TopMost = True
							frm.BringToFront()
						Next
					Else
						For Each frm In NoteForms
							frm.TopMost = False
							frm.SendToBack()
						Next
					End If
					todohided = Not todohided

                ElseIf hotkey = AppSettings.HotkeyShowMainWindow Then
                    ' Same reset as mnuMainForm_Click: the boxes are emptied for a new entry, then
                    ' Activate fires Form1_Activated, which starts the rise in opacity.
                    txtToDoDescription.Text = ""
                    txtComment.Text = ""
                    txtSeeAlso.Text = ""

                    If Me.Visible = False Then
                        MyBase.Visible = True
                    End If
                    MyBase.Activate()
                End If
            ' 17 is 0x11; the session is ending, so ShutdownApp(True) closes the notes, saves
            ' settings and ends at once, and the base WndProc below is never reached.
            Case 17		'WM_QUERYENDSESSION
                ShutdownApp(True)

        End Select
        MyBase.WndProc(m)
	End Sub

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Settings must exist before anything below reads AppSettings.
        AppSettings = New SettingsKeeper
        With EntryManager
            ' Entries live in a list file in the user's Personal folder; notes are built only when
            ' loading succeeds.
            .FileName = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\cactusus.list"
            'create the new form for each ToDoType instance
            If .LoadSuccessfull Then
                'loop thru collection and create new winForms based on those objects
                AddAllForms(.InnerCollection)
            End If
        End With
        ' A stored key of 0 means none is registered. The modifier 8 is the Windows key, so each
        ' hotkey is Win plus the stored key.
        If AppSettings.HotkeyShowHide > 0 Then
            RegisterHotKey(Me.Handle.ToInt32, HotkeyShowHide, 8, AppSettings.HotkeyShowHide)
        End If

        If AppSettings.HotkeyShowMainWindow > 0 Then
            RegisterHotKey(Me.Handle.ToInt32, HotkeyShowMainWindow, 8, AppSettings.HotkeyShowMainWindow)
        End If
        NotifyIcon1.Text = "Cactusus, version: " & Application.ProductVersion
        fade = Form1.FadeMode.fadeout

        TrackBar1.Height = 20
        TrackBar2.Height = 20

        Label8.Text = "Priority: " & CStr(TrackBar2.Value)

        ' The boxes show key names while Tag keeps the numeric key codes that
        ' txtSettingsHotKey_Validating registers.
        txtHotkeyShowHide.Text = [Enum].GetName(GetType(System.Windows.Forms.Keys), AppSettings.HotkeyShowHide)
        txtHotkeyShowMainWindow.Text = [Enum].GetName(GetType(System.Windows.Forms.Keys), AppSettings.HotkeyShowMainWindow)
        txtHotkeyShowHide.Tag = AppSettings.HotkeyShowHide
        txtHotkeyShowMainWindow.Tag = AppSettings.HotkeyShowMainWindow
    End Sub

    ''' <summary>
    ''' Copies the form fields into _currentToDo with a fresh creation time; btnSave also reaches
    ''' here after removing the old entry, so an edited entry is stored anew.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
		With _currentToDo
			.ToDoComment = txtComment.Text
			.ToDoDescription = txtToDoDescription.Text
			.ToDoCreated = Now
			.ToDoSeeAlso = txtSeeAlso.Text
			.ToDoPriority = Me.TrackBar2.Value
		End With
		' _currentToDo is replaced only when the entry was stored; on failure the window stays open
		' with the typed values.
		If EntryManager.AddEntrySuccessfull(_currentToDo) Then
			AddToDoForm(_currentToDo)
			_currentToDo = New ToDoType
			Me.Close()
		End If
	End Sub

	Private Sub txtToDoDescription_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtToDoDescription.TextChanged
        ' The description is also the note's collection key, so an entry cannot be added without
        ' one.
        btnAdd.Enabled = (txtToDoDescription.Text.Length > 0)

    End Sub


    Private Sub btnFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFont.Click
        With FontDialog1
            .Font = AppSettings.Font
            If .ShowDialog() = DialogResult.OK Then
                AppSettings.Font = .Font
                ChangeMainFont()
            End If
        End With
    End Sub

    Private Sub btnColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColor.Click
        With Me.ColorDialog1
            .Color = AppSettings.Color
            If .ShowDialog() = DialogResult.OK Then
                AppSettings.Color = .Color
                ChangeMainColor()
            End If
        End With
    End Sub

    Private Sub TrackBar1_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll
        ' Opacity is kept as a percentage and divided by 100 for each note, so 75 gives 0.75.
        AppSettings.Opacity = TrackBar1.Value
        AdjustTransparency()
    End Sub

    Private Sub mnuMainForm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMainForm.Click, NotifyIcon1.DoubleClick
        txtToDoDescription.Text = ""
        txtComment.Text = ""
        txtSeeAlso.Text = ""
        If Me.Visible = False Then
            MyBase.Visible = True
        End If
        MyBase.Activate()
    End Sub

	Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click, btnExit.Click
		ShutdownApp(False)
	End Sub

    Private Sub TrackBar1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar1.Validated
        AppSettings.Opacity = TrackBar1.Value
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        Dim F As New frmAbout
        F.ShowDialog(Me)

    End Sub

	''' <summary>
	''' Each note gets its own handler wiring, so events from every note reach this form even after
	''' fnote is overwritten by the next call.
	''' </summary>
	Sub AddToDoForm(ByRef entry As ToDoType)
		fnote = New ToDoNote(entry, AppSettings.Font, AppSettings.Color)
		fnote.Opacity = AppSettings.Opacity / 100.0
		' Notes are keyed by description, and Collection keys are case-insensitive; EntryManager
		' refuses a description that differs only in case, so Add never meets one.
		NoteForms.Add(fnote, entry.ToDoDescription)
		fnote.Show()
        ArrangeForms()
		AddHandler fnote.UserGoesToEdit, AddressOf EditEntry
		AddHandler fnote.ToDoRemoved, AddressOf RemoveNote
		AddHandler fnote.ToDoMarkedAsDone, AddressOf MarkNoteDone
		AddHandler fnote.FormMovedByUser, AddressOf FollowMoving
	End Sub

	Sub AddAllForms(ByVal aCollection As Collection)
		For Each entry As ToDoType In aCollection
			AddToDoForm(entry)
		Next
	End Sub

	Sub ClearForms()
		Dim i As Integer

        For Each frm In NoteForms
            frm.Close()
            frm = Nothing
        Next

        ' Count is read once when the loop starts and the first item is removed each pass, so with
        ' 3 notes three removals leave none.
        For i = 1 To NoteForms.Count
            NoteForms.Remove(1)
        Next

    End Sub

	Sub AdjustTransparency()
		For Each frm In NoteForms
			frm.Opacity = AppSettings.Opacity / 100.0
		Next
	End Sub

	''' <summary>
	''' Stacks notes downward from yLocation, priority 5 first down to 1, each note's right edge 5
	''' pixels left of xLocation; within a priority, collection order holds. Example: yLocation 100,
	''' a priority-5 note 60 high and a priority-3 note 40 high land at y 100 and 160. A note whose
	''' priority is outside 1 to 5 is not moved.
	''' </summary>
	Sub ArrangeForms()
		Dim py As Integer = AppSettings.yLocation

		For i As Integer = 5 To 1 Step -1
			For Each frm In NoteForms
                If frm.UnderlayingEntry.ToDoPriority = i Then
                    frm.SetDesktopLocation(AppSettings.xLocation - frm.Width - 5, py)
                    py = py + frm.Height
                End If
            Next
        Next
    End Sub

	''' <summary>
	''' A dragged note reports how far it moved; shifting the anchor by that delta and rearranging
	''' makes the whole stack follow it.
	''' </summary>
	Private Sub FollowMoving(ByVal deltax As Integer, ByVal deltay As Integer)
		AppSettings.xLocation += deltax
		AppSettings.yLocation += deltay
		Me.ArrangeForms()
	End Sub

	''' <summary>
	''' The note leaves NoteForms by its description key, and ArrangeForms closes the gap it leaves.
	''' </summary>
	Sub MarkNoteDone(ByVal entry As ToDoType)
		EntryManager.MarkEntryDone(entry)
		NoteForms.Remove(entry.ToDoDescription)
		Me.ArrangeForms()
	End Sub

	Sub RemoveNote(ByVal entry As ToDoType)
		EntryManager.RemoveEntry(entry)
		NoteForms.Remove(entry.ToDoDescription)
		Me.ArrangeForms()
	End Sub


	Private Sub ChangeMainFont()
		For Each frm In NoteForms
			frm.ToDoFont = AppSettings.Font
		Next
		' Rearranges after the font change so the stacking uses the notes' current heights.
		Me.ArrangeForms()

	End Sub

	Private Sub ChangeMainColor()
		For Each frm In NoteForms
			frm.ToDoColor = AppSettings.Color
		Next
	End Sub

	''' <summary>
	''' Runs on the font dialog's Apply button, so notes change while the dialog is still open.
	''' </summary>
	Sub ApplyFont(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FontDialog1.Apply
		AppSettings.Font = FontDialog1.Font
		ChangeMainFont()
	End Sub

	Private Sub Form1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
		' Every activation starts the opacity rise toward 1 from wherever the last fade left it.
		fade = Form1.FadeMode.fadeout
		Timer1.Enabled = True
		Me.txtToDoDescription.Focus()
	End Sub


    ''' <summary>
    ''' Notes are closed and settings saved first in both cases; forced then ends at once, otherwise
    ''' Timer1 fades the window and ends the process when opacity reaches 0.
    ''' </summary>
    Public Sub ShutdownApp(ByVal forced As Boolean)
        ClearForms()
        AppSettings.SaveSettings()
        Me.NotifyIcon1.Visible = False
        If forced Then
            End
        End If

        fade = Form1.FadeMode.fadeshutdown
        Timer1.Enabled = True

    End Sub

	Private Sub btnOpenFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenFile.Click
		With Me.OpenFileDialog1
			If .ShowDialog() = DialogResult.OK Then
				txtSeeAlso.Text = .FileName
			End If
		End With
	End Sub

	Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
		' A new description that another entry holds, in any case, leaves both entries as they are.
		If String.Compare(txtToDoDescription.Text, _currentToDo.ToDoDescription, True) <> 0 AndAlso EntryManager.InnerCollection.Contains(txtToDoDescription.Text) Then Exit Sub
		' Closes the note showing the entry as it was before editing, matched by the unchanged
		' description still held in _currentToDo.
		For Each frm In NoteForms
			If frm.UnderlayingEntry.ToDoDescription = Me._currentToDo.ToDoDescription Then
				frm.Close()
				Exit For
			End If
		Next
		' The old entry and its key must go before btnAdd_Click stores the edited one, since an
		' unchanged description would otherwise meet its own key in NoteForms.
		Me.EntryManager.RemoveEntry(Me._currentToDo)
		Me.NoteForms.Remove(Me._currentToDo.ToDoDescription)
		btnAdd_Click(sender, e)


	End Sub

	''' <summary>
	''' Called through a note's UserGoesToEdit event: swaps Add for Save and keeps the entry as
	''' _currentToDo, which btnSave uses to find the old note and key. Setting TrackBar2.Value
	''' throws if the priority lies outside the bar's range.
	''' </summary>
	Private Sub EditEntry(ByVal entry As ToDoType)
		Me.Visible = True
		Me.btnAdd.Visible = False
		Me.btnSave.Visible = True
		Me.txtToDoDescription.Text = entry.ToDoDescription
		Me.txtComment.Text = entry.ToDoComment
		Me.txtSeeAlso.Text = entry.ToDoSeeAlso
		Me.TrackBar2.Value = entry.ToDoPriority
		Me._currentToDo = entry
	End Sub

	Private Sub Form1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Select Case e.KeyData
			Case Keys.Escape
				' Escape goes through Close, which OnClosing turns into a fade to hidden.
				Me.Close()
		End Select
	End Sub

	''' <summary>
	''' Every close, from the title bar, Escape or btnAdd, is cancelled and becomes a fade to hidden
	''' that puts the form back in add mode; only End in ShutdownApp or Timer1_Tick stops the
	''' application.
	''' </summary>
	Protected Overloads Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
		e.Cancel = True

		Me._currentToDo = New ToDoType
		Me.btnAdd.Visible = True
		Me.btnSave.Visible = False
		fade = Form1.FadeMode.fadein
		Timer1.Enabled = True

	End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
		' Each tick moves opacity by 0.05, so a full fade takes 20 ticks.
		Select Case fade
			Case Form1.FadeMode.fadein
				Me.Opacity -= 0.05
				If Me.Opacity <= 0 Then
					Me.Timer1.Enabled = False
					Me.Visible = False
				End If
			Case Form1.FadeMode.fadeout
				Me.Opacity += 0.05
				If Me.Opacity >= 1 Then
					Me.Timer1.Enabled = False
				End If
			Case Form1.FadeMode.fadeshutdown
				Me.Opacity -= 0.05
                If Me.Opacity <= 0 Then
					End
				End If
		End Select
	End Sub

    Private Sub TrackBar2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar2.ValueChanged
        Me.Label8.Text = "Priority: " & CStr(TrackBar2.Value)
    End Sub

    ''' <summary>
    ''' On leaving a hotkey box, the old registration is released and the setting zeroed before the
    ''' key code in Tag is registered with the Windows-key modifier. RegisterHotKey returns 0 when
    ''' the combination is taken; then the box is cleared, focus stays and the setting remains 0. An
    ''' empty box changes nothing.
    ''' </summary>
    Private Sub txtSettingsHotKey_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtHotkeyShowMainWindow.Validating, txtHotkeyShowHide.Validating

        Dim myTxt As System.Windows.Forms.TextBox
        myTxt = CType(sender, TextBox)

        If myTxt.Text <> "" Then
            Select Case myTxt.Name
                Case "txtHotkeyShowMainWindow"
                    UnregisterHotKey(Me.Handle.ToInt32, HotkeyShowMainWindow)
                    AppSettings.HotkeyShowMainWindow = 0
                    If RegisterHotKey(Me.Handle.ToInt32, HotkeyShowMainWindow, 8, CInt(myTxt.Tag)) = 0 Then
                        MsgBox("This keystroke have already been registered by another hot key!", MsgBoxStyle.Exclamation)
                        myTxt.Text = ""
                        e.Cancel = True
                    Else
                        AppSettings.HotkeyShowMainWindow = CInt(myTxt.Tag)
                    End If
                Case "txtHotkeyShowHide"
                    UnregisterHotKey(Me.Handle.ToInt32, HotkeyShowHide)
                    AppSettings.HotkeyShowHide = 0
                    If RegisterHotKey(Me.Handle.ToInt32, HotkeyShowHide, 8, CInt(myTxt.Tag)) = 0 Then
                        MsgBox("This keystroke have already been registered by another hot key!", MsgBoxStyle.Exclamation)
                        myTxt.Text = ""
                        e.Cancel = True
                    Else
                        AppSettings.HotkeyShowHide = CInt(myTxt.Tag)


                    End If

            End Select

        End If


    End Sub

    ''' <summary>
    ''' Modifier, Enter, Tab and Caps Lock presses are ignored so only a plain key is captured;
    ''' Backspace and Escape clear the box; any other key shows its name and stores its code in Tag
    ''' for the Validating handler.
    ''' </summary>
    Private Sub txtSettingsHotKey_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHotkeyShowHide.KeyUp, txtHotkeyShowMainWindow.KeyUp
        Dim myTxt As System.Windows.Forms.TextBox
        myTxt = CType(sender, TextBox)

        Select Case e.KeyValue

            Case Keys.ControlKey		'17
                e.Handled = True
            Case Keys.Menu		'18
                e.Handled = True
            Case Keys.RWin, Keys.LWin 	'92, '91
                e.Handled = True
            Case Keys.ShiftKey 	'16
                e.Handled = True
            Case Keys.CapsLock 	'20
                e.Handled = True
            Case Keys.Enter		'13
                e.Handled = True
            Case Keys.Tab		'9
                e.Handled = True
            Case Keys.Back		'8
                myTxt.Text = ""
                e.Handled = True
            Case Keys.Escape	'27
                myTxt.Text = ""
                e.Handled = True
            Case Else
                e.Handled = True
                myTxt.Text = [Enum].GetName(GetType(System.Windows.Forms.Keys), e.KeyCode)
                myTxt.Tag = e.KeyValue

        End Select
    End Sub


End Class
