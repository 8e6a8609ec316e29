' Stand-in for Windows' user32 hotkey calls RegisterHotKey and UnregisterHotKey, built in their
' place on every system but Windows. It keeps the registrations and refuses a key that is taken;
' it delivers no key presses, as WM_HOTKEY is the desktop's part.
Module User32
    ' Each registration: "window:id" to "modifiers:key".
    Private ReadOnly Registered As New Collections.Generic.Dictionary(Of String, String)

    Function RegisterHotKey(ByVal hWnd As Integer, ByVal id As Integer, ByVal fsModifiers As Integer, ByVal vk As Integer) As Integer
        Dim owner As String = hWnd & ":" & id
        Dim keystroke As String = fsModifiers & ":" & vk
        For Each registration As Collections.Generic.KeyValuePair(Of String, String) In Registered
            If registration.Value = keystroke AndAlso registration.Key <> owner Then
                Return 0
            End If
        Next
        Registered(owner) = keystroke
        Return 1
    End Function

    Function UnregisterHotKey(ByVal hWnd As Integer, ByVal id As Integer) As Integer
        Return If(Registered.Remove(hWnd & ":" & id), 1, 0)
    End Function
End Module
