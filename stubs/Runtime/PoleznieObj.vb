' Replaces the run-time library of the generated code: the helper objects of the hidden form
' «_Полезные объекты» (messages, the system, texts, files and folders), told apart by name.
Public Class PoleznieObj
    Implements IMessageFilter
    Public ReadOnly Name As String
    Public WasYes As String = "Нет"
    Public WasCancel As String = "Нет"
    ''' <summary>
    ''' The key held down in the program's windows at the moment, "" when none. A key pressed in
    ''' a dialog (not on a runF) changes nothing; any key's release clears it.
    ''' </summary>
    Public Keyboardkey As String = ""
    Public ReadOnly Property MyObj As New Props(Me)

    Public Sub New(ByVal name As String)
        Me.Name = name
        If name = "_Система" Then Application.AddMessageFilter(Me)
    End Sub

    Public ReadOnly Property Props As PoleznieObj = Me

    Private Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
        If m.Msg = &H100 AndAlso TypeOf Control.FromHandle(m.HWnd)?.FindForm Is runF Then
            Dim key = CType(m.WParam.ToInt32, Keys)
            Keyboardkey = If(key = Keys.Enter, "return", LCase(key.ToString))
        ElseIf m.Msg = &H101 Then
            Keyboardkey = ""
        End If
        Return False
    End Function

#Region "_Показать сообщение"
    ''' <summary>
    ''' Buttons "да нет отмена" or "ок"; icons "вопросительное" or "информационное".
    ''' </summary>
    Public Sub ShowMessage(ByVal text As String, ByVal buttons As String, ByVal icon As String, ByVal title As String)
        Dim answer = MessageBox.Show(text, title,
            If(LCase(buttons) = "да нет отмена", MessageBoxButtons.YesNoCancel, MessageBoxButtons.OK),
            If(LCase(icon) = "вопросительное", MessageBoxIcon.Question, MessageBoxIcon.Information))
        WasYes = If(answer = DialogResult.Yes, "Да", "Нет")
        WasCancel = If(answer = DialogResult.Cancel, "Да", "Нет")
    End Sub
#End Region

#Region "_Система"
    Public Sub Run(ByVal file As String, ByVal arguments As String)
        Otkryt(Put(file), arguments)
    End Sub
#End Region

#Region "_Текст"
    ''' <summary>
    ''' Parts are numbered from 1; an empty text has no parts, and a part that isn't there is "".
    ''' </summary>
    Public Function Splitcount(ByVal text As String, ByVal separator As String) As Integer
        Return If(text = "", 0, Strings.Split(text, separator).Length)
    End Function

    Public Function Split(ByVal text As String, ByVal separator As String, ByVal part As Object) As String
        Dim parts = Strings.Split(text, separator)
        Dim n = CInt(ToDouble(part))
        Return If(n >= 1 AndAlso n <= parts.Length, parts(n - 1), "")
    End Function

    Public Function Trimall(ByVal text As String) As String
        Return Trim(text)
    End Function

    Public Function Chars(ByVal text As String, ByVal position As Object) As String
        Return Mid(text, CInt(ToDouble(position)), 1)
    End Function

    Public Function Charslength(ByVal text As String) As Integer
        Return Len(text)
    End Function
#End Region

#Region "_Файлы и папки"
    ''' <summary>
    ''' The programs write paths with "\": it stands for the system's separator.
    ''' </summary>
    Private Shared Function Put(ByVal path As String) As String
        Return path.Replace("\"c, IO.Path.DirectorySeparatorChar)
    End Function

    Public Function Getdrives() As String
        Return String.Join(";", Environment.GetLogicalDrives)
    End Function

    ''' <summary>
    ''' A folder that isn't there holds nothing: "".
    ''' </summary>
    Public Function Getpaths(ByVal folder As String) As String
        If Not Directory.Exists(Put(folder)) Then Return ""
        Return String.Join(";", Directory.GetDirectories(Put(folder)).OrderBy(Function(p) p))
    End Function

    Public Function Getfiles(ByVal folder As String) As String
        If Not Directory.Exists(Put(folder)) Then Return ""
        Return String.Join(";", Directory.GetFiles(Put(folder)).OrderBy(Function(p) p))
    End Function

    ''' <summary>
    ''' The folder above; "" above a root, and above "" (the drives).
    ''' </summary>
    Public Function Getparent(ByVal path As String) As String
        If path = "" Then Return ""
        Dim parent = New DirectoryInfo(Put(path)).Parent
        Return If(parent Is Nothing, "", parent.FullName)
    End Function

    Public Function Getfilename(ByVal path As String) As String
        Return IO.Path.GetFileName(Put(path))
    End Function

    Public Function Getfilenamewithoutextension(ByVal path As String) As String
        Return IO.Path.GetFileNameWithoutExtension(Put(path))
    End Function

    Public Function Getextension(ByVal path As String) As String
        Return IO.Path.GetExtension(Put(path))
    End Function

    ''' <summary>
    ''' 0 for a path that is no file.
    ''' </summary>
    Public Function Getfilesize(ByVal path As String) As Long
        If Not File.Exists(Put(path)) Then Return 0
        Return New FileInfo(Put(path)).Length
    End Function

    Public Function Existpath(ByVal path As String) As Boolean
        Return Directory.Exists(Put(path))
    End Function

    Public Function Existfile(ByVal path As String) As Boolean
        Return File.Exists(Put(path))
    End Function

    ''' <summary>
    ''' A drive (a path that is its own root) is neither copied nor deleted, as on Windows; nor is
    ''' "", which a paste or delete reads once Стоп has ended its list.
    ''' </summary>
    Private Shared Function Disk(ByVal path As String) As Boolean
        Return path = "" OrElse IO.Path.GetPathRoot(Put(path)) = Put(path)
    End Function

    ''' <summary>
    ''' Copies a file, or a folder with all it holds.
    ''' </summary>
    Public Sub Copy(ByVal source As String, ByVal target As String)
        If Disk(source) Then Return
        If Directory.Exists(Put(source)) Then
            FileIO.FileSystem.CopyDirectory(Put(source), Put(target))
        Else
            File.Copy(Put(source), Put(target))
        End If
    End Sub

    Public Sub Delete(ByVal path As String)
        If Disk(path) Then Return
        If Directory.Exists(Put(path)) Then Directory.Delete(Put(path), True) Else File.Delete(Put(path))
    End Sub
#End Region
End Class
