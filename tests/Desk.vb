Imports System.Reflection

''' <summary>
''' Starts the program's main window as Form1.Main does and plays the desktop's part: the
''' data files, the mouse and keys, the window messages and the closing of modal windows.
''' </summary>
Module Desk
    Friend ReadOnly ListFile As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "cactusus.list")
    Friend ReadOnly CompletedFile As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "cactusus.completed")
    Friend ReadOnly SettingsFile As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "cactusus.config")
    ' What the last modal window closed by CloseNextDialog showed.
    Friend DialogText As String

    ''' <summary>Started by the session-end test in a process of its own, which the program ends.</summary>
    Sub Main()
        Dim main As Form1 = Start(Nothing, Nothing)
        Deliver(main, 17, 0)
        Environment.Exit(1)
    End Sub

    ''' <summary>A list file line as the program writes it.</summary>
    Function Line(ByVal description As String, ByVal priority As Integer) As String
        Return description & "#" & CStr(#1/2/2026 10:00:00 AM#) & "#comment#see#" & priority & vbCrLf
    End Function

    ''' <summary>Writes the given list and settings (Nothing: none) and shows a new main window.</summary>
    Function Start(ByVal list As String, ByVal settings As String) As Form1
        For Each file In {ListFile, CompletedFile, SettingsFile}
            IO.File.Delete(file)
        Next
        If list IsNot Nothing Then IO.File.WriteAllText(ListFile, list)
        If settings IsNot Nothing Then IO.File.WriteAllText(SettingsFile, settings)
        Dim main As New Form1
        main.Show()
        Application.DoEvents()
        Return main
    End Function

    ''' <summary>The open notes, top to bottom.</summary>
    Function Notes() As ToDoNote()
        Return Application.OpenForms.OfType(Of ToDoNote)().OrderBy(Function(n) n.Top).ToArray()
    End Function

    Function Descriptions() As String()
        Return Notes().Select(Function(n) n.UnderlayingEntry.ToDoDescription).ToArray()
    End Function

    ''' <summary>Calls a control's protected On... method, as the desktop's input would.</summary>
    Sub Raise(ByVal target As Object, ByVal method As String, ByVal e As EventArgs)
        target.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {e.GetType()}, Nothing).Invoke(target, {e})
    End Sub

    ''' <summary>Delivers a window message to Form1.WndProc.</summary>
    Sub Deliver(ByVal main As Form1, ByVal msg As Integer, ByVal lParam As Integer)
        Dim m As Message = Message.Create(main.Handle, msg, IntPtr.Zero, New IntPtr(lParam))
        GetType(Form1).GetMethod("WndProc", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(main, {m})
    End Sub

    ''' <summary>Pumps messages until the condition holds, for five seconds at most.</summary>
    Function WaitFor(ByVal condition As Func(Of Boolean)) As Boolean
        Dim deadline As Date = Now.AddSeconds(5)
        Do Until condition() OrElse Now > deadline
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return condition()
    End Function

    ''' <summary>Closes the next modal window once it shows, keeping its texts in DialogText.</summary>
    Sub CloseNextDialog()
        DialogText = Nothing
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                Dim dialog As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal)
                If dialog Is Nothing Then Return
                timer.Dispose()
                DialogText = dialog.Text & " " & String.Join(" ", dialog.Controls.Cast(Of Control)().Select(Function(c) c.Text))
                dialog.Close()
            End Sub
        timer.Start()
    End Sub

    ''' <summary>Ends a test's program: stops the fade, closes the windows, frees the hotkeys.</summary>
    Sub Finish(ByVal main As Form1)
        main.Timer1.Enabled = False
        For Each note In Notes()
            note.Dispose()
        Next
        UnregisterHotKey(main.Handle.ToInt32, HotkeyShowHide)
        UnregisterHotKey(main.Handle.ToInt32, HotkeyShowMainWindow)
        main.Dispose()
    End Sub
End Module
