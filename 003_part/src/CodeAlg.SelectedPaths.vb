Partial Module CodeAlg

    Sub Окно10ПамятьДляСозданияПутиФайла0_Changingvalue(ByVal sender As Object, ByVal e As String)

        If RunProj.isINITIALIZATED Then Exit Sub
        Dim SobytIzmenit = New PropertysSobyt(Окно10ПамятьДляСозданияПутиФайла0.MyObj, e, Nothing, "Изменение значения")


        RunProj.GetObjFromUniqName("Окно1.ПамятьФайл").Props.Value = ""

        ' The list is copied first because ПамятьНомерСтроки is overwritten with a single row
        ' number on each pass, so after the loop it holds only the last one.
        RunProj.GetObjFromUniqName("Окно1.ПамятьФайлы").Props.Value = RunProj.GetObjFromUniqName("Окно1.ПамятьНомерСтроки").Props.Value

        RunProj.GetObjFromUniqName("Окно1.ПамятьЧислоФайлов").Props.Value = RunProj.GetObjFromUniqName("_Полезные объекты._Текст").Props.Splitcount(RunProj.GetObjFromUniqName("Окно1.ПамятьФайлы").Props.Value, ",")

        RunProj.GetObjFromUniqName("Окно1.ПамятьСчетчик").Props.Value = 1


        While returnBoolean(ToDouble(RunProj.GetObjFromUniqName("Окно1.ПамятьСчетчик").Props.Value) <= RunProj.GetObjFromUniqName("Окно1.ПамятьЧислоФайлов").Props.Value)

            ' Lets the window handle pending messages while a long selection is processed.
            Application.DoEvents()

            RunProj.GetObjFromUniqName("Окно1.ПамятьНомерСтроки").Props.Value = RunProj.GetObjFromUniqName("_Полезные объекты._Текст").Props.Split(RunProj.GetObjFromUniqName("Окно1.ПамятьФайлы").Props.Value, ",", RunProj.GetObjFromUniqName("Окно1.ПамятьСчетчик").Props.Value)

            If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.Текст1").Props.Text) = UCase("")) Then
                RunProj.GetObjFromUniqName("Окно1.ПамятьФайл").Props.Value = RunProj.GetObjFromUniqName("Окно1.ПамятьФайл").Props.Value & RunProj.GetObjFromUniqName("Окно1.Таблица1").Props.ItemValue(RunProj.GetObjFromUniqName("Окно1.ПамятьНомерСтроки").Props.Value, 0)
            Else
                ' Compares the character at the position equal to the text's length with a
                ' backslash, so a folder text that already ends in one does not get a second.
                If returnBoolean(UCase(RunProj.GetObjFromUniqName("_Полезные объекты._Текст").Props.Chars(RunProj.GetObjFromUniqName("Окно1.Текст1").Props.Text, RunProj.GetObjFromUniqName("_Полезные объекты._Текст").Props.Charslength(RunProj.GetObjFromUniqName("Окно1.Текст1").Props.Text))) = UCase("\")) Then
                    RunProj.GetObjFromUniqName("Окно1.ПамятьФайл").Props.Value = RunProj.GetObjFromUniqName("Окно1.ПамятьФайл").Props.Value & RunProj.GetObjFromUniqName("Окно1.Текст1").Props.Text & RunProj.GetObjFromUniqName("Окно1.Таблица1").Props.ItemValue(RunProj.GetObjFromUniqName("Окно1.ПамятьНомерСтроки").Props.Value, 0)
                Else
                    RunProj.GetObjFromUniqName("Окно1.ПамятьФайл").Props.Value = RunProj.GetObjFromUniqName("Окно1.ПамятьФайл").Props.Value & RunProj.GetObjFromUniqName("Окно1.Текст1").Props.Text & "\" & RunProj.GetObjFromUniqName("Окно1.Таблица1").Props.ItemValue(RunProj.GetObjFromUniqName("Окно1.ПамятьНомерСтроки").Props.Value, 0)
                End If
                ' Column 1 is appended unless it holds the folder marker. For example, Текст1
                ' "C:\Dir" and rows "2,5", where row 2 is ("a", ".txt") and row 5 is ("b", "<
                ' Папка >"), give "C:\Dir\a.txt;C:\Dir\b".
                If returnBoolean(RunProj.GetObjFromUniqName("Окно1.Таблица1").Props.ItemValue(RunProj.GetObjFromUniqName("Окно1.ПамятьНомерСтроки").Props.Value, 1) <> "< Папка >") Then
                    RunProj.GetObjFromUniqName("Окно1.ПамятьФайл").Props.Value = RunProj.GetObjFromUniqName("Окно1.ПамятьФайл").Props.Value & RunProj.GetObjFromUniqName("Окно1.Таблица1").Props.ItemValue(RunProj.GetObjFromUniqName("Окно1.ПамятьНомерСтроки").Props.Value, 1)
                End If
            End If

            RunProj.GetObjFromUniqName("Окно1.ПамятьСчетчик").Props.Value = ToDouble(RunProj.GetObjFromUniqName("Окно1.ПамятьСчетчик").Props.Value) + 1
            ' A semicolon is added only when another row follows, so the list has no trailing
            ' separator; otherwise the loop ends here.
            If returnBoolean(ToDouble(RunProj.GetObjFromUniqName("Окно1.ПамятьСчетчик").Props.Value) <= RunProj.GetObjFromUniqName("Окно1.ПамятьЧислоФайлов").Props.Value) Then
                RunProj.GetObjFromUniqName("Окно1.ПамятьФайл").Props.Value = RunProj.GetObjFromUniqName("Окно1.ПамятьФайл").Props.Value & ";"
            Else
                Exit While
            End If

        End While
        ' Completes the change event that was created at the start of the handler.
        SobytIzmenit.Zavershit()
    End Sub
End Module
