Imports System.Diagnostics

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>One test a job of shared/JOBS.md, through Form1 as the program joins it.</summary>
Public Class JobTests

    <Fact> Sub J1_StartShowsTabsAndTrayAndStacksSavedToDosFromFiveToOne()
        File.WriteAllText(ListFile, "half a line" & vbCrLf)
        ' A line without all its '#' fields makes LoadSuccessfull throw rather than skip the line.
        Assert.ThrowsAny(Of Exception)(Function() New EntryManagerClass With {.FileName = ListFile}.LoadSuccessfull())
        ' The list has a blank line after "low" and a "LOW" that repeats "low" in other case. Only
        ' three notes are expected, so the blank line is passed over and the later entry that
        ' matches ignoring case is not shown.
        Dim main As Form1 = Start(Line("low", 1) & vbCrLf & Line("high", 5) & Line("mid", 3) & Line("LOW", 2), "xLocation=1000" & vbCrLf & "yLocation=10" & vbCrLf & "Opacity=50" & vbCrLf)
        Try
            Assert.Equal({"To Do", "Settings"}, main.TabControl1.TabPages.Cast(Of TabPage)().Select(Function(p) p.Text))
            Assert.True(main.NotifyIcon1.Visible)
            Dim stack As ToDoNote() = Notes()
            Assert.Equal({"high", "mid", "low"}, Descriptions())
            ' yLocation is the top of the stack. Each following note starts at the bottom of the
            ' one above, in order of priority from highest to lowest.
            Assert.Equal(10, stack(0).Top)
            Assert.Equal(stack(0).Bottom, stack(1).Top)
            Assert.Equal(stack(1).Bottom, stack(2).Top)
            ' xLocation is the stack's right edge less 5 pixels. A note 90 pixels wide sits at
            ' 1000 - 90 - 5 = 905. Opacity=50 in the settings becomes 0.5.
            Assert.All(stack, Sub(n) Assert.Equal(1000 - n.Width - 5, n.Left))
            Assert.All(stack, Sub(n) Assert.Equal(0.5, n.Opacity, 2))
        Finally
            Finish(main)
        End Try
    End Sub

    <Fact> Sub J2_AddWritesTheLineShowsTheNoteAndHidesTheWindow()
        Dim main As Form1 = Start(Nothing, Nothing)
        Try
            Assert.False(main.btnAdd.Enabled)
            main.txtToDoDescription.Text = "Call Bob"
            Assert.True(main.btnAdd.Enabled)
            main.txtComment.Text = "about lunch"
            main.txtSeeAlso.Text = "/tmp/menu.txt"
            main.TrackBar2.Value = 4
            Assert.Equal("Priority: 4", main.Label8.Text)
            main.btnAdd.PerformClick()
            Dim fields As String() = File.ReadAllText(ListFile).TrimEnd().Split("#"c)
            ' The fields are description, time, comment, see-also and priority. fields(1) holds
            ' the time and is not compared.
            Assert.Equal({"Call Bob", "about lunch", "/tmp/menu.txt", "4"}, {fields(0), fields(2), fields(3), fields(4)})
            Assert.Equal({"Call Bob"}, Descriptions())
            ' WaitFor is used because hiding the window after an add may only take effect once
            ' messages are pumped.
            Assert.True(WaitFor(Function() Not main.Visible))
            main.txtToDoDescription.Text = ""
            Assert.False(main.btnAdd.Enabled)

            main.Visible = True
            main.txtToDoDescription.Text = "CALL BOB"
            ' "CALL BOB" differs from the existing entry only in case, so it is not added; the
            ' reload expects two notes only.
            main.btnAdd.PerformClick()
            main.txtToDoDescription.Text = "Bug #12"
            main.txtComment.Text = "see" & vbLf & "log"
            main.btnAdd.PerformClick()
            Dim written As String = File.ReadAllText(ListFile)
            Finish(main)
            main = Start(written, Nothing)
            ' The '#' in "Bug #12" and the line break in its comment both come back unchanged
            ' after writing and reloading. The written form must therefore keep them from
            ' splitting fields or lines.
            Assert.Equal({"Call Bob", "Bug #12"}, Descriptions())
            Assert.Equal("see" & vbLf & "log", Notes()(1).UnderlayingEntry.ToDoComment)
        Finally
            Finish(main)
        End Try
    End Sub

    <Fact> Sub J3_EditOpensTheEntryAndSaveReplacesIt()
        Dim main As Form1 = Start(Line("Pay rent", 2) & Line("Call Bob", 1), Nothing)
        Try
            main.Visible = False
            Notes()(0).mnuEdit.PerformClick()
            ' Editing from a note shows the main window with Save in place of Add and fills in the
            ' entry's fields.
            Assert.True(main.Visible AndAlso main.btnSave.Visible AndAlso Not main.btnAdd.Visible)
            Assert.Equal("Pay rent", main.txtToDoDescription.Text)
            Assert.Equal(2, main.TrackBar2.Value)
            main.txtComment.Text = "by Friday"
            main.btnSave.PerformClick()
            ' A saved edit is written as the last line, so the entry is replaced by taking it out
            ' and appending it again.
            Assert.StartsWith("Pay rent#", File.ReadAllLines(ListFile).Last())
            Assert.Contains("#by Friday#", File.ReadAllText(ListFile))
            Assert.Equal("by Friday", Notes()(0).UnderlayingEntry.ToDoComment)

            Notes()(0).mnuEdit.PerformClick()
            main.txtToDoDescription.Text = "call bob"
            ' Renaming to "call bob" would match the other entry ignoring case. The save is
            ' refused, and both the notes and the file keep "Pay rent".
            main.btnSave.PerformClick()
            Assert.Equal({"Pay rent", "Call Bob"}, Descriptions())
            Assert.Contains("Pay rent#", File.ReadAllText(ListFile))
        Finally
            Finish(main)
        End Try
    End Sub

    <Fact> Sub J4_DoneMovesTheLineToTheCompletedFileWithItsTime()
        Dim main As Form1 = Start(Line("Feed cat", 3) & Line("Water plants", 1), Nothing)
        Try
            Notes()(0).mnuDone.PerformClick()
            Assert.DoesNotContain("Feed cat", File.ReadAllText(ListFile))
            Dim done As String() = File.ReadAllText(CompletedFile).Split("#"c)
            Assert.Equal("Feed cat", done(0))
            ' In the completed file, the fifth field holds the time the to-do was marked done,
            ' which must fall within the last minute.
            Assert.InRange(CDate(done(4)), Now.AddMinutes(-1), Now)
            Assert.Equal({"Water plants"}, Descriptions())
        Finally
            Finish(main)
        End Try
    End Sub

    <Fact> Sub J5_RemoveDropsTheLineAndTheStackCloses()
        Dim main As Form1 = Start(Line("Old idea", 4) & Line("Keep", 2), Nothing)
        Try
            Dim top As Integer = Notes()(0).Top
            Notes()(0).mnuRemove.PerformClick()
            Assert.DoesNotContain("Old idea", File.ReadAllText(ListFile))
            ' Remove writes nothing to the completed file; only Done creates that file.
            Assert.False(File.Exists(CompletedFile))
            Assert.Equal({"Keep"}, Descriptions())
            ' The remaining note moves up to the removed note's top, so the stack keeps its
            ' anchor.
            Assert.Equal(top, Notes()(0).Top)
        Finally
            Finish(main)
        End Try
    End Sub

    <Fact> Sub J6_DraggingANoteMovesTheStackAndExitSavesTheAnchor()
        Dim main As Form1 = Start(Line("a", 5) & Line("b", 4), "xLocation=900" & vbCrLf & "yLocation=100" & vbCrLf)
        Try
            Dim dragged As ToDoNote = Notes()(0), other As ToDoNote = Notes()(1)
            Dim before As Point = other.Location
            ' The press at (10,10) and the move to (40,30) give a delta of (30,20). The other note
            ' moves by that much, so a drag on one note moves the whole stack.
            Raise(dragged, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 10, 10, 0))
            Raise(dragged, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 40, 30, 0))
            Assert.Equal(New Point(before.X + 30, before.Y + 20), other.Location)
            ' A move with no button down leaves the stack where it is.
            Raise(dragged, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 90, 90, 0))
            Assert.Equal(New Point(before.X + 30, before.Y + 20), other.Location)
            main.btnExit.PerformClick()
            ' On exit the anchor is saved with the drag added: 900 + 30 and 100 + 20.
            Assert.Contains("xLocation=930", File.ReadAllText(SettingsFile))
            Assert.Contains("yLocation=120", File.ReadAllText(SettingsFile))
        Finally
            Finish(main)
        End Try
    End Sub

    <Fact> Sub J7_FontAndOpacityRestyleEveryNoteAndLastToTheNextStart()
        Dim main As Form1 = Start(Line("Look", 3) & Line("Feel", 2), Nothing)
        Try
            Dim widths As Integer() = Notes().Select(Function(n) n.Width).ToArray()
            main.FontDialog1.Font = New Font(FontFamily.GenericSerif, 24, FontStyle.Italic)
            Raise(main.FontDialog1, "OnApply", EventArgs.Empty)
            main.TrackBar1.Value = 40
            ' TrackBar1 holds a percentage, so 40 on scroll gives an opacity of 0.4 on every note.
            Raise(main.TrackBar1, "OnScroll", EventArgs.Empty)
            Assert.All(Notes(), Sub(n) Assert.Equal(24, n.ToDoFont.Size))
            Assert.NotEqual(widths, Notes().Select(Function(n) n.Width).ToArray())
            Assert.All(Notes(), Sub(n) Assert.Equal(0.4, n.Opacity, 2))
            main.btnExit.PerformClick()
        Finally
            Finish(main)
        End Try
        Dim settings As String = File.ReadAllText(SettingsFile)
        ' Starting again with the saved settings file restores the font's size and style and the
        ' opacity.
        main = Start(Line("Look", 3), settings)
        Try
            Assert.True(Notes().Single().ToDoFont.Size = 24 AndAlso Notes().Single().ToDoFont.Italic)
            Assert.Equal(0.4, Notes().Single().Opacity, 2)
        Finally
            Finish(main)
        End Try
    End Sub

    <Fact> Sub J8_AHotkeyBoxTakesAKeyRefusesATakenOneAndClears()
        Dim main As Form1 = Start(Nothing, Nothing)
        Try
            Dim box As TextBox = main.txtHotkeyShowHide, other As TextBox = main.txtHotkeyShowMainWindow
            Assert.Equal("Q", other.Text)
            Raise(box, "OnKeyUp", New KeyEventArgs(Keys.F6))
            ' A modifier key pressed alone leaves the box showing the last real key.
            Raise(box, "OnKeyUp", New KeyEventArgs(Keys.ShiftKey))
            Assert.Equal("F6", box.Text)
            ' The key is stored in the settings only when the box is validated.
            Raise(box, "OnValidating", New CancelEventArgs())
            Assert.Equal(CInt(Keys.F6), AppSettings.HotkeyShowHide)

            Raise(other, "OnKeyUp", New KeyEventArgs(Keys.F6))
            Dim leaving As New CancelEventArgs()
            CloseNextDialog()
            ' F6 is already taken by the other hotkey. Validation shows a message box, cancels
            ' leaving the box, clears the box and sets the setting to 0.
            Raise(other, "OnValidating", leaving)
            Assert.NotNull(DialogText)
            Assert.True(leaving.Cancel)
            Assert.Equal("", other.Text)
            Assert.Equal(0, AppSettings.HotkeyShowMainWindow)

            Raise(box, "OnKeyUp", New KeyEventArgs(Keys.Escape))
            Assert.Equal("", box.Text)
            ' Escape empties the box, but validating an empty box keeps the previously stored key.
            Raise(box, "OnValidating", New CancelEventArgs())
            Assert.Equal(CInt(Keys.F6), AppSettings.HotkeyShowHide)
        Finally
            Finish(main)
        End Try
    End Sub

    <Fact> Sub J9_HotkeysToggleTheNotesAndShowTheMainWindow()
        Dim main As Form1 = Start(Line("Hide me", 2), "HotkeyShowHide=" & CInt(Keys.F7) & vbCrLf)
        Try
            ' The key code sits in the high word of lParam. F7 is 118, and 118 << 16 is 7733248;
            ' Or 8 gives 7733256.
            Deliver(main, 786, (Keys.F7 << 16) Or 8)
            Assert.False(Notes().Single().TopMost)
            ' The same hotkey toggles the notes: the first press clears TopMost and the second
            ' sets it again.
            Deliver(main, 786, (Keys.F7 << 16) Or 8)
            Assert.True(Notes().Single().TopMost)
            main.txtToDoDescription.Text = "half typed"
            main.Visible = False
            ' Q is the default key for showing the main window. Showing it also clears a
            ' half-typed description.
            Deliver(main, 786, (Keys.Q << 16) Or 8)
            Assert.True(main.Visible)
            Assert.Equal("", main.txtToDoDescription.Text)
        Finally
            Finish(main)
        End Try
    End Sub

    <Fact> Sub J10_TrayMenuShowsTheWindowTheAboutBoxAndExits()
        Dim main As Form1 = Start(Nothing, Nothing)
        Try
            main.Visible = False
            main.mnuMainForm.PerformClick()
            Assert.True(main.Visible)
            CloseNextDialog()
            main.mnuAbout.PerformClick()
            ' The About box's texts must contain the tray icon's text.
            Assert.Contains(main.NotifyIcon1.Text, DialogText)
            main.mnuExit.PerformClick()
            Assert.False(main.NotifyIcon1.Visible)
        Finally
            Finish(main)
        End Try
    End Sub

    <Fact> Sub J11_EscapeOnlyHidesAndExitClosesTheNotesAndSaves()
        Dim main As Form1 = Start(Line("Keep me", 3), Nothing)
        Try
            ' Escape only hides the main window; it is not disposed and the notes stay.
            Raise(main, "OnKeyDown", New KeyEventArgs(Keys.Escape))
            Assert.True(WaitFor(Function() Not main.Visible))
            Assert.False(main.IsDisposed)
            Assert.Equal({"Keep me"}, Descriptions())
            main.Visible = True
            main.btnExit.PerformClick()
            Assert.Empty(Notes())
            Assert.True(File.Exists(SettingsFile))
            Assert.Contains("Keep me#", File.ReadAllText(ListFile))
            ' After Exit, Timer1 is still running, so the main window's end is left to the timer.
            ' Finish stops the timer.
            Assert.True(main.Timer1.Enabled)
        Finally
            Finish(main)
        End Try
    End Sub

    <Fact> Sub J12_SessionEndSavesTheSettingsAndEndsAtOnce()
        ' The path is quoted so a path with spaces reaches the runtime as one argument.
        Dim child As Process = Process.Start(New ProcessStartInfo("mono", """" & GetType(Desk).Assembly.Location & """") With {.UseShellExecute = False})
        Assert.True(child.WaitForExit(60000))
        ' Desk.Main exits with 1 if it gets past the message. An exit code of 0 shows that the
        ' program ended the process itself while handling that message.
        Assert.Equal(0, child.ExitCode)
        Assert.True(File.Exists(SettingsFile))
    End Sub
End Class

''' <summary>The rules the jobs rest on.</summary>
Public Class RuleTests

    <Fact> Sub SettingsFileSkipsCommentsBlankAndUnknownLinesAndKeepsDefaultsForMissingKeys()
        ' The settings text includes a '#' comment line, a blank line and an unknown key. The
        ' missing keys take their defaults: black text and Q for the main window.
        Dim main As Form1 = Start(Line("Styled", 3), "#Cactusus settings file" & vbCrLf & vbCrLf & "Unknown=1" & vbCrLf & "MainFont=Verdana;10.6;True;True" & vbCrLf & "Opacity=75" & vbCrLf)
        Try
            Dim font As Font = Notes().Single().ToDoFont
            ' The size 10.6 comes back as 11, and the two True flags give a bold italic font.
            Assert.True(font.Bold AndAlso font.Italic AndAlso font.Size = 11)
            Assert.Equal(0.75, Notes().Single().Opacity, 2)
            Assert.Equal(Color.Black.ToArgb(), Notes().Single().ToDoColor.ToArgb())
            Assert.Equal("Q", main.txtHotkeyShowMainWindow.Text)
        Finally
            Finish(main)
        End Try
    End Sub
End Class
