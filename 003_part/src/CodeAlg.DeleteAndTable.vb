' Event handlers for a window with a file table, plus a structure that groups string and index
' arrays. The delete-tool click reads the selected rows, takes the ";"-separated path list that
' results, and passes each path in turn to the Delete method of the "Файлы и папки" object. It
' then reruns the "Перейти" button handler. A resize of the table splits its width among three
' columns. A double click on a cell opens the path in "Текст1", runs it, or reports that it is
' missing. Every handler does nothing while RunProj.isINITIALIZATED is true.
Partial Module CodeAlg

    Public WithEvents Окно10ИнструментУдалить0 As New runMMs
    Public WithEvents Окно10Таблица10 As New runTl


    Public Sub Окно10ИнструментУдалить0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Окно10ИнструментУдалить0.Click
        If RunProj.isINITIALIZATED Then Exit Sub
        'Создаем класс помощь для обработки события
        Dim PSob As New PropertysSobyt(Окно10ИнструментУдалить0.MyObj, e, , "Клик")
        '____________________________________________________________________________________________________
        GetObjFromUniqName("Окно1.Окно1").Props.Enabled = "Нет"
        ' The selected rows are stored before the path-building handler runs. ПамятьФайл is read
        ' on the next step only after that handler has run, so this order matters.
        GetObjFromUniqName("Окно1.ПамятьНомерСтроки").Props.Value = GetObjFromUniqName("Окно1.Таблица1").Props.SelectedRows
        Call Окно10ПамятьДляСозданияПутиФайла0_Changingvalue(Окно10ПамятьДляСозданияПутиФайла0, Nothing)

        GetObjFromUniqName("Окно1.ПамятьФайлы").Props.Value = GetObjFromUniqName("Окно1.ПамятьФайл").Props.Value
        ' Splitcount gives the number of parts in the list. It serves as the upper bound of the
        ' 1-based loop below.
        GetObjFromUniqName("Окно1.ПамятьЧислоФайлов").Props.Value = GetObjFromUniqName("_Полезные объекты._Текст").Props.Splitcount(GetObjFromUniqName("Окно1.ПамятьФайлы").Props.Value, ";")

        GetObjFromUniqName("Окно1.ПамятьСчетчик").Props.Value = 1

        While returnBoolean(ToDouble(GetObjFromUniqName("Окно1.ПамятьСчетчик").Props.Value) <= GetObjFromUniqName("Окно1.ПамятьЧислоФайлов").Props.Value)
            ' Lets the message loop process pending events between deletions. The window stays
            ' disabled until the loop ends.
            Application.DoEvents()


            ' The counter is passed as the part index, so the first path is taken with index 1,
            ' not 0.
            GetObjFromUniqName("Окно1.ПамятьФайл").Props.Value = GetObjFromUniqName("_Полезные объекты._Текст").Props.Split(GetObjFromUniqName("Окно1.ПамятьФайлы").Props.Value, ";", GetObjFromUniqName("Окно1.ПамятьСчетчик").Props.Value)
            GetObjFromUniqName("_Полезные объекты._Файлы и папки").Props.Delete(GetObjFromUniqName("Окно1.ПамятьФайл").Props.Value)
            GetObjFromUniqName("Окно1.ПамятьСчетчик").Props.Value = ToDouble(GetObjFromUniqName("Окно1.ПамятьСчетчик").Props.Value) + 1
        End While


        ' Re-enables the window that was disabled before the loop.
        GetObjFromUniqName("Окно1.Окно1").Props.Enabled = "Да"

        ' Reuses the "Перейти" button logic once the deletions are done.
        Call Окно10КнопкаПерейти0_Click(Окно10КнопкаПерейти0, Nothing)
        '_____________________________________________________________________не менять
        PSob.Zavershit()
        '____________________________________________________________________
    End Sub


    Public Sub Окно10Таблица10_Sizechanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Окно10Таблица10.Sizechanged
        If RunProj.isINITIALIZATED Then Exit Sub
        'Создаем класс помощь для обработки события
        Dim PSob As New PropertysSobyt(Окно10Таблица10.MyObj, e, , "Изменились размеры")

        ' The shares are 50%, 25% and 20%, so 5% of the width stays unassigned. For example, a
        ' width of 800 gives columns of 400, 200 and 160.
        GetObjFromUniqName("Окно1.Таблица1").Props.ColumnsWidth(0, Round(GetObjFromUniqName("Окно1.Таблица1").Props.Width * 0.5))
        GetObjFromUniqName("Окно1.Таблица1").Props.ColumnsWidth(1, Round(GetObjFromUniqName("Окно1.Таблица1").Props.Width * 0.25))
        GetObjFromUniqName("Окно1.Таблица1").Props.ColumnsWidth(2, Round(GetObjFromUniqName("Окно1.Таблица1").Props.Width * 0.2))


        '_____________________________________________________________________не менять
        PSob.Zavershit()
        '____________________________________________________________________
    End Sub


    Public Sub Окно10Таблица10_Celldoubleclick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Окно10Таблица10.Celldoubleclick
        If RunProj.isINITIALIZATED Then Exit Sub

        'Создаем класс помощь для обработки события
        Dim PSob As New PropertysSobyt(Окно10Таблица10.MyObj, e, , "Двойной клик по ячейке")
        '____________________________________________________________________________________________________
        GetObjFromUniqName("Окно1.ПамятьНомерСтроки").Props.Value = PSob.ParamyUp(MyZnak & "НОМЕР СТРОКИ")
        Call Окно10ПамятьДляСозданияПутиФайла0_Changingvalue(Окно10ПамятьДляСозданияПутиФайла0, Nothing)

        ' Existpath is checked first. Any value it accepts goes to "Текст1" and navigation, and
        ' never reaches the Existfile branch.
        If returnBoolean(GetObjFromUniqName("_Полезные объекты._Файлы и папки").Props.Existpath(GetObjFromUniqName("Окно1.ПамятьФайл").Props.Value)) Then
            GetObjFromUniqName("Окно1.Текст1").Props.Text = GetObjFromUniqName("Окно1.ПамятьФайл").Props.Value
            Call Окно10КнопкаПерейти0_Click(Окно10КнопкаПерейти0, Nothing)
        Else

            If returnBoolean(GetObjFromUniqName("_Полезные объекты._Файлы и папки").Props.Existfile(GetObjFromUniqName("Окно1.ПамятьФайл").Props.Value)) Then
                ' The file is run with an empty argument string.
                GetObjFromUniqName("_Полезные объекты._Система").Props.Run(GetObjFromUniqName("Окно1.ПамятьФайл").Props.Value, "")

            Else
                GetObjFromUniqName("_Полезные объекты._Показать сообщение").Props.ShowMessage("Путь " & GetObjFromUniqName("Окно1.ПамятьФайл").Props.Value & " не существует.", "ок", "информационное", "Файловый менеджер")
            End If
        End If

        '_____________________________________________________________________не менять
        PSob.Zavershit()
        '____________________________________________________________________
    End Sub

End Module


''' <summary>
''' Holds parallel arrays of split strings, texts and indexes. Which arrays are filled depends on
''' the constructor used.
''' </summary>
Public Structure MySplitStruct
    Public splity As String()
    Public texty As String()
    Public indexy As Integer()
    ''' <summary>
    ''' With this overload indexy remains Nothing.
    ''' </summary>
    Sub New(ByVal splits As String(), ByVal texts As String())
        splity = splits
        texty = texts
    End Sub
    ''' <summary>
    ''' The Boolean argument is ignored. It only separates this ParamArray overload from the others.
    ''' splity stays Nothing, and indexy gets the single entry 0.
    ''' </summary>
    Sub New(ByVal nennuzhnaya_peremennaya As Boolean, ByVal ParamArray texts As String())
        texty = texts
        ReDim indexy(0)
        indexy(0) = 0
    End Sub

    Sub New(ByVal splits As String(), ByVal texts As String(), ByVal indexs As Integer())
        splity = splits
        texty = texts
        indexy = indexs
    End Sub

    Sub New(ByVal texts As String)

        ReDim splity(0)
        ' The integer 0 is stored in a String array, so it is converted to the text "0".
        splity(0) = 0
        ReDim texty(0)
        texty(0) = texts
        ReDim indexy(0)
        indexy(0) = 0
    End Sub

End Structure
