' Toolbar click handlers for a file-browser window: go up a folder, refresh, stop, copy, cut and
' paste. They share state only through named memory and control objects fetched with
' RunProj.GetObjFromUniqName. Copy reads the selected table rows and stores the resulting file
' list in Окно1.ПамятьКопирования. Cut runs Copy and then sets the Окно1.ПамятьВырезали flag.
' Paste walks that ";"-separated list, copies each file into the folder typed in Окно1.Текст1,
' deletes each source when the flag is "Да", and then reloads the view. Each handler wraps its
' work in a PropertysSobyt and calls Zavershit on it last.
Partial Module CodeAlg


    ''' <summary>
    ''' Several handlers call this button's Click handler directly to reload the listing for the
    ''' path in Окно1.Текст1.
    ''' </summary>
    Public WithEvents Окно10КнопкаПерейти0 As New runB

    Public WithEvents Окно10ПамятьДляСозданияПутиФайла0 As New runM
    Public WithEvents Окно10ИнструментВверх0 As New runMMs
    Public WithEvents Окно10ИнструментОбновить0 As New runMMs
    Public WithEvents Окно10ИнструментСтоп0 As New runMMs


    Public WithEvents Окно10ИнструментКопировать0 As New runMMs
    Public WithEvents Окно10ИнструментВырезать0 As New runMMs
    Public WithEvents Окно10ИнструментВставить0 As New runMMs


    Sub Окно10ИнструментВверх0_Click(sender As Object, e As System.EventArgs) Handles Окно10ИнструментВверх0.Click
        ' заглушка
        If (RunProj.isINITIALIZATED) Then : Exit Sub : End If
        Dim Sobyt As New PropertysSobyt(Окно10ИнструментВверх0.MyObj, e, Nothing, "Клик")
        ' Replaces the path in Окно1.Текст1 with what Getparent returns for it, then the call
        ' below shows the new folder.
        RunProj.GetObjFromUniqName("Окно1.Текст1").Props.Text = RunProj.GetObjFromUniqName("_Полезные объекты._Файлы и папки").Props.Getparent(RunProj.GetObjFromUniqName("Окно1.Текст1").Props.Text)

        Окно10КнопкаПерейти0_Click(Окно10КнопкаПерейти0, Nothing)


        Sobyt.Zavershit() ' очищаем память от свойств объекта

    End Sub


    Sub Окно10ИнструментОбновить0_Click(sender As Object, e As System.EventArgs) Handles Окно10ИнструментОбновить0.Click
        ' заглушка
        If (RunProj.isINITIALIZATED) Then : Exit Sub : End If
        ' Refresh only reruns the navigation with the unchanged path.
        Dim Sobyt As New PropertysSobyt(Окно10ИнструментОбновить0.MyObj, e, Nothing, "Клик")
        Окно10КнопкаПерейти0_Click(Окно10КнопкаПерейти0, Nothing)


        Sobyt.Zavershit() ' очищаем память от свойств объекта

    End Sub

    Sub Окно10ИнструментСтоп0_Click(sender As Object, e As System.EventArgs) Handles Окно10ИнструментСтоп0.Click
        ' заглушка
        If (RunProj.isINITIALIZATED) Then : Exit Sub : End If
        Dim Sobyt As New PropertysSobyt(Окно10ИнструментСтоп0.MyObj, e, Nothing, "Клик")

        ' The paste loop runs while the counter is at most the file count and calls DoEvents on
        ' each pass, so this click can be handled mid-paste; after that pass adds 1 (giving
        ' 99999), the loop ends for any file count below 99999.
        RunProj.GetObjFromUniqName("Окно1.ПамятьСчетчик").Props.Value = 99998

        Sobyt.Zavershit() ' очищаем память от свойств объекта

    End Sub

    Sub Окно10ИнструментКопировать0_Click(sender As Object, e As System.EventArgs) Handles Окно10ИнструментКопировать0.Click
        ' заглушка
        If (RunProj.isINITIALIZATED) Then : Exit Sub : End If
        Dim Sobyt As New PropertysSobyt(Окно10ИнструментКопировать0.MyObj, e, Nothing, "Клик")

        ' The window stays disabled until the file list has been captured below.
        RunProj.GetObjFromUniqName("Окно1.Окно1").Props.Enabled = "Нет"

        ' The selected rows are stored first because the handler called next runs with Nothing as
        ' its event args and works from this memory; whatever it leaves in Окно1.ПамятьФайл is
        ' taken as the clipboard.
        RunProj.GetObjFromUniqName("Окно1.ПамятьНомерСтроки").Props.Value = RunProj.GetObjFromUniqName("Окно1.Таблица1").Props.SelectedRows
        Окно10ПамятьДляСозданияПутиФайла0_Changingvalue(Окно10ПамятьДляСозданияПутиФайла0, Nothing)
        RunProj.GetObjFromUniqName("Окно1.ПамятьКопирования").Props.Value = RunProj.GetObjFromUniqName("Окно1.ПамятьФайл").Props.Value
        ' A plain copy is no cut; Вырезать sets the flag again after this call.
        RunProj.GetObjFromUniqName("Окно1.ПамятьВырезали").Props.Value = "Нет"

        RunProj.GetObjFromUniqName("Окно1.Окно1").Props.Enabled = "Да"

        Sobyt.Zavershit() ' очищаем память от свойств объекта

    End Sub

    Sub Окно10ИнструментВырезать0_Click(sender As Object, e As System.EventArgs) Handles Окно10ИнструментВырезать0.Click
        ' заглушка
        If (RunProj.isINITIALIZATED) Then : Exit Sub : End If
        Dim Sobyt As New PropertysSobyt(Окно10ИнструментВырезать0.MyObj, e, Nothing, "Клик")
        Окно10ИнструментКопировать0_Click(Окно10ИнструментКопировать0, Nothing)


        ' This flag makes the next Paste delete each source file after copying it.
        RunProj.GetObjFromUniqName("Окно1.ПамятьВырезали").Props.Value = "Да"

        Sobyt.Zavershit() ' очищаем память от свойств объекта

    End Sub

    Sub Окно10ИнструментВставить0_Click(sender As Object, e As System.EventArgs) Handles Окно10ИнструментВставить0.Click
        ' заглушка
        If (RunProj.isINITIALIZATED) Then : Exit Sub : End If
        Dim Sobyt As New PropertysSobyt(Окно10ИнструментВставить0.MyObj, e, Nothing, "Клик")

        ' The table is disabled for the whole loop and re-enabled only after it ends.
        RunProj.GetObjFromUniqName("Окно1.Таблица1").Props.Enabled = "Нет"

        'Вставить
        RunProj.GetObjFromUniqName("Окно1.ПамятьФайлы").Props.Value = RunProj.GetObjFromUniqName("Окно1.ПамятьКопирования").Props.Value
        ' The loop below fetches entries 1 through this count with Split, using the same ";"
        ' separator.
        RunProj.GetObjFromUniqName("Окно1.ПамятьЧислоФайлов").Props.Value = RunProj.GetObjFromUniqName("_Полезные объекты._Текст").Props.Splitcount(RunProj.GetObjFromUniqName("Окно1.ПамятьФайлы").Props.Value, ";")

        RunProj.GetObjFromUniqName("Окно1.ПамятьСчетчик").Props.Value = 1


        While returnBoolean(ToDouble(RunProj.GetObjFromUniqName("Окно1.ПамятьСчетчик").Props.Value) <= RunProj.GetObjFromUniqName("Окно1.ПамятьЧислоФайлов").Props.Value)


            ' Lets queued UI events, including the Stop click, run between files.
            System.Windows.Forms.Application.DoEvents()
            RunProj.GetObjFromUniqName("Окно1.ПамятьФайл").Props.Value = RunProj.GetObjFromUniqName("_Полезные объекты._Текст").Props.Split(RunProj.GetObjFromUniqName("Окно1.ПамятьФайлы").Props.Value, ";", RunProj.GetObjFromUniqName("Окно1.ПамятьСчетчик").Props.Value)
            RunProj.GetObjFromUniqName("Окно1.ПамятьНовоеИмя").Props.Value = RunProj.GetObjFromUniqName("_Полезные объекты._Файлы и папки").Props.Getfilename(RunProj.GetObjFromUniqName("Окно1.ПамятьФайл").Props.Value)
            ' Destination is the Текст1 folder plus "\" plus the name; e.g. folder C:\Dst and a
            ' name of a.txt give C:\Dst\a.txt.
            RunProj.GetObjFromUniqName("_Полезные объекты._Файлы и папки").Props.Copy(RunProj.GetObjFromUniqName("Окно1.ПамятьФайл").Props.Value, RunProj.GetObjFromUniqName("Окно1.Текст1").Props.Text & "\" & RunProj.GetObjFromUniqName("Окно1.ПамятьНовоеИмя").Props.Value)

            ' UCase on both sides makes "да" or "ДА" count as a cut too.
            If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.ПамятьВырезали").Props.Value) = UCase("Да")) Then
                'Удаляем обьект
                RunProj.GetObjFromUniqName("_Полезные объекты._Файлы и папки").Props.Delete(RunProj.GetObjFromUniqName("Окно1.ПамятьФайл").Props.Value)


            End If

            RunProj.GetObjFromUniqName("Окно1.ПамятьСчетчик").Props.Value = ToDouble(RunProj.GetObjFromUniqName("Окно1.ПамятьСчетчик").Props.Value) + 1
        End While

        ' Clearing the flag means pasting the same list again copies without deleting.
        RunProj.GetObjFromUniqName("Окно1.ПамятьВырезали").Props.Value = "Нет"
        RunProj.GetObjFromUniqName("Окно1.Таблица1").Props.Enabled = "Да"
        Окно10КнопкаПерейти0_Click(Окно10КнопкаПерейти0, Nothing)


        Sobyt.Zavershit() ' очищаем память от свойств объекта

    End Sub

End Module
