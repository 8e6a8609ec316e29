Imports System.IO
Imports todo.ToDoNS

Namespace ToDoNS
    Public Structure ToDoType
        Public ToDoDescription As String
        Public ToDoCreated As Date
        Public ToDoComment As String
        Public ToDoSeeAlso As String
        Public ToDoPriority As Int32

    End Structure

End Namespace

Public Class EntryManagerClass

    Private _filename As String = ""
    Private _completedfilename As String = ""
    Private _collection As Collection = New Collection
    Private _entry As ToDoType

    Public Sub New()

    End Sub

    Public Property FileName() As String
        Get
            Return _filename
        End Get
        Set(ByVal Value As String)
            _filename = Value
            ' The archive path is set only here, so FileName must be set before an entry is
            ' marked done.
            _completedfilename = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\cactusus.completed"
        End Set
    End Property

    Public ReadOnly Property InnerCollection() As Collection
        Get
            Return _collection
        End Get
    End Property

    ''' <summary>
    ''' Returns False before clearing, so a blank name or missing file leaves the list
    ''' unchanged.
    ''' </summary>
    Public Function LoadSuccessfull() As Boolean
        Dim line As String
        Dim newfile As Collection

        'if default value of file name
        If _filename = "" Then
            Return False
        End If

        'If file does not exists
        If Dir(_filename) = "" Then
            Return False
        End If

        'Clear Collection
        Dim index As Int32
        ' Count is read once, so removing item 1 that many times empties the collection.
        For index = 1 To _collection.Count
            _collection.Remove(1)
        Next index

        Try
            newfile = New Collection

            'Open file for input
            FileOpen(1, _filename, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
            Do While Not EOF(1)
                line = LineInput(1)

                'Add entry to new collection
                newfile.Add(line)
            Loop

            'FOR EACH LINE IN THE NEW COLLCTION
            For Each line In newfile
                If line.Length > 0 Then
                    ' Fields are split on "#"; SaveListSuccessfull escapes "#", "%" and line
                    ' breaks inside a field. A line with fewer than five parts throws.
                    Dim temp As String() = line.Split("#"c)
                    _entry.ToDoDescription = UnescapeField(temp(0))
                    ' The date is parsed in the current culture, matching how
                    ' SaveListSuccessfull writes it.
                    _entry.ToDoCreated = CType(temp(1), DateTime)
                    _entry.ToDoComment = UnescapeField(temp(2))
                    _entry.ToDoSeeAlso = UnescapeField(temp(3))
                    _entry.ToDoPriority = CType(temp(4), Int32)

                    ' The description is the key, and keys ignore case, so a repeated description
                    ' is skipped and the first one kept.
                    If Not _collection.Contains(_entry.ToDoDescription) Then _collection.Add(_entry, _entry.ToDoDescription)
                End If
            Next

            FileClose(1)

        Catch ex As Exception
            FileClose(1)
            Throw ex
        End Try

        Return True

    End Function

    Friend Function AddEntrySuccessfull(ByVal Entry As ToDoType) As Boolean
        ' Keys ignore case, so a description already there in any case is refused.
        If _collection.Contains(Entry.ToDoDescription) Then Return False
        ' The entry is added before saving, so it stays in memory even if the save throws.
        _collection.Add(Entry, Entry.ToDoDescription)
        Return SaveListSuccessfull()

    End Function


    'SAVE THE LIST SUCCESSFULLY
    Private Function SaveListSuccessfull() As Boolean
        Try
            FileOpen(1, _filename, OpenMode.Output, OpenAccess.Write, OpenShare.LockReadWrite)

            For Each _entry In _collection
                Print(1, EscapeField(_entry.ToDoDescription) + "#" + CType(_entry.ToDoCreated, String) + "#" + EscapeField(_entry.ToDoComment) + "#" + EscapeField(_entry.ToDoSeeAlso) + "#" + CType(_entry.ToDoPriority, String) + vbNewLine)
            Next

            FileClose(1)

        Catch ex As Exception
            Throw ex
        End Try

        Return True
    End Function

    Friend Sub RemoveEntry(ByVal Entry As ToDoType)
        _collection.Remove(Entry.ToDoDescription)
        SaveListSuccessfull()
    End Sub

    Private Sub DropEntryToFile(ByVal entry As ToDoType)
        FileOpen(1, _completedfilename, OpenMode.Append, OpenAccess.Write, OpenShare.Default)
        ' The archive line puts the completion time where the priority would be, and ends with
        ' "#".
        Print(1, EscapeField(entry.ToDoDescription) + "#" + CType(entry.ToDoCreated, String) + "#" + EscapeField(entry.ToDoComment) + "#" + EscapeField(entry.ToDoSeeAlso) + "#" + CType(Now, String) + "#" + vbNewLine)
        FileClose(1)

    End Sub

    ''' <summary>
    ''' Writes "%", "#" and line breaks as %25, %23, %0D and %0A, so a field keeps to its place
    ''' on one line.
    ''' </summary>
    Private Shared Function EscapeField(ByVal text As String) As String
        Return text.Replace("%", "%25").Replace("#", "%23").Replace(vbCr, "%0D").Replace(vbLf, "%0A")
    End Function

    Private Shared Function UnescapeField(ByVal text As String) As String
        Return text.Replace("%0A", vbLf).Replace("%0D", vbCr).Replace("%23", "#").Replace("%25", "%")
    End Function

    Friend Sub MarkEntryDone(ByVal entry As ToDoType)
        ' The entry is archived first, so a failed archive write leaves it in the list.
        DropEntryToFile(entry)
        RemoveEntry(entry)
    End Sub

End Class
