''' <summary>
''' What the whole program shares: its settings and the ids of its two hotkeys.
''' </summary>
Module Globals
    ' Created in Form1_Load and read everywhere else.
    Friend AppSettings As SettingsKeeper

    ' The hotkey ids; the keys themselves are kept in AppSettings.
    Friend Const HotkeyShowHide As Integer = 1
    Friend Const HotkeyShowMainWindow As Integer = 2

#If Not HOTKEY_STUB Then
    Declare Function RegisterHotKey Lib "user32" (ByVal hWnd As Integer, ByVal id As Integer, ByVal fsModifiers As Integer, ByVal vk As Integer) As Integer
    Declare Function UnregisterHotKey Lib "user32" (ByVal hWnd As Integer, ByVal id As Integer) As Integer
#End If
End Module
