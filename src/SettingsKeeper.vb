''' <summary>
''' Holds display and hotkey settings in fields: built-in defaults come first, then any keys found
''' in a per-user text file under the application data folder overwrite them. The constructor
''' applies the defaults and loads the file if it exists; otherwise it marks the instance as using
''' defaults. SaveSettings writes each field back as name=value lines, grouped under "#" comment
''' lines, in the formats LoadFromFile parses. Both file methods use file number 1, so they must not
''' run while that number is open elsewhere.
''' </summary>
Public Class SettingsKeeper
    Private settingsfile As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\cactusus.config"
    Private _isdefaultsettings As Boolean = False
    Friend Font As Font
    Friend Color As Color
    Friend xLocation As Integer
    Friend yLocation As Integer
    Friend Opacity As Integer
    Friend HotkeyShowMainWindow As Integer
    Friend HotkeyShowHide As Integer

    Public Sub New()
        ' Defaults are set before loading, so any key missing from the file keeps its default
        ' value.
        SetDefaultSettings()
        If Not Dir$(settingsfile) = "" Then
            LoadFromFile()
        Else
            ' Only a missing file sets this; a file that exists leaves it False even if it lists
            ' no keys.
            _isdefaultsettings = True
        End If
    End Sub

    Friend Sub LoadFromFile()
        FileOpen(1, settingsfile, OpenMode.Input, OpenAccess.Read, OpenShare.LockRead)

        'properties
        Dim temp() As String
        Dim name As String
        Dim value() As String

        'other
        Dim line As String

        Try
            While Not EOF(1)
                line = LineInput(1)
                ' Blank lines and "#" lines are skipped, and names not listed in the Select are
                ' ignored.
                If line <> "" AndAlso Not line.Substring(0, 1) = "#" Then
                    ' The name is the text before the first "=" and the value is the text up to
                    ' the next "=".
                    temp = line.Split("="c)
                    name = temp(0)
                    Select Case name
                        Case "MainFont"
                            ' The parts are name;size;bold;italic, so "Verdana;16;True;True"
                            ' yields Bold Or Italic.
                            value = temp(1).Split(";"c)
                            Dim style As FontStyle
                            If CBool(value(2)) = True Then
                                style = FontStyle.Bold
                            Else
                                style = FontStyle.Regular
                            End If
                            If CBool(value(3)) = True Then
                                If CBool(value(2)) = True Then
                                    style = FontStyle.Bold Or FontStyle.Italic
                                Else
                                    style = FontStyle.Italic
                                End If
                            End If
                            ' CInt rounds a fractional size, so a stored 16.5 becomes 16.
                            Font = New Font(value(0), CInt(value(1)), style)
                        Case "MainColor"
                            ' The colour is the signed ARGB integer written by ToArgb in
                            ' SaveSettings.
                            Color = Drawing.Color.FromArgb(CInt(temp(1)))
                        Case "xLocation"
                            xLocation = CInt(temp(1))
                        Case "yLocation"
                            yLocation = CInt(temp(1))
                        Case "Opacity"
                            Opacity = CInt(temp(1))
                        Case "HotkeyShowMainWindow"
                            HotkeyShowMainWindow = CInt(temp(1))
                        Case "HotkeyShowHide"
                            HotkeyShowHide = CInt(temp(1))
                    End Select
                End If

            End While
        Finally
            ' The file is closed even when a line fails to convert, so file number 1 is free again.
            FileClose(1)
        End Try
    End Sub

    Private Sub SetDefaultSettings()
        Font = New Font("Verdana", 16, FontStyle.Bold)
        Color = Drawing.Color.Black
        Opacity = 99
        xLocation = Screen.PrimaryScreen.Bounds.Width
        yLocation = 2
        HotkeyShowHide = 0
        HotkeyShowMainWindow = Keys.Q
    End Sub

    Public ReadOnly Property IsDefaultSettings() As Boolean
        Get
            Return _isdefaultsettings
        End Get
    End Property

    Friend Sub SaveSettings()
        ' Output mode replaces any existing file contents.
        FileOpen(1, settingsfile, OpenMode.Output, OpenAccess.Write, OpenShare.LockWrite)

        PrintLine(1, "#Cactusus settings file")
        PrintLine(1, "")
        PrintLine(1, "#Font and colors")
        PrintLine(1, "")
        PrintLine(1, "MainFont=" & Font.Name & ";" & CStr(Font.Size) & ";" & CStr(Font.Bold) & ";" & CStr(Font.Italic))
        PrintLine(1, "MainColor=" & CStr(Color.ToArgb))
        PrintLine(1, "Opacity=" & CStr(Opacity))
        PrintLine(1, "")
        PrintLine(1, "")
        PrintLine(1, "#Locations")
        PrintLine(1, "")
        PrintLine(1, "xLocation=" & CStr(xLocation))
        PrintLine(1, "yLocation=" & CStr(yLocation))
        PrintLine(1, "")
        PrintLine(1, "")
        PrintLine(1, "#Hotkeys")
        PrintLine(1, "")
        PrintLine(1, "HotkeyShowMainWindow=" & CStr(HotkeyShowMainWindow))
        PrintLine(1, "HotkeyShowHide=" & CStr(HotkeyShowHide))


        FileClose(1)
    End Sub

End Class
