' Fills the table on the first window with one row per drive when the path text box is empty, and
' otherwise with one row per subfolder and then one row per file of the typed path. All working
' values live in named memory objects that are fetched by unique name, and these are shared across
' the three loops: the list, its item count, the current item and a 1-based counter. Each loop
' splits a semicolon-separated list from the file helper, appends a quoted three-column row, and
' refreshes a percentage label. A completion call on the event object runs last, except on the
' early return before the file listing.
Partial Module CodeAlg
    Sub Окно10КнопкаПерейти0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Окно10КнопкаПерейти0.Click
' The handler does nothing while the project reports it is initializing, so assigning values
' during startup cannot trigger a listing.
If RunProj.isINITIALIZATED = True Then
Exit Sub
End If
' The event object is created before any work so that Zavershit can be called on it at the end.
Dim Sobyt as new PropertysSobyt(Окно10КнопкаПерейти0.MyObj ,e ,Nothing , "Клик")
Окно10ИнструментСтоп0_Click(окно10ИнструментСтоп0 ,Nothing)
' The listing is rebuilt from an empty rows string, so rows from a previous click never remain.
RunProj.GetObjFromUniqName("Окно1.Таблица1").Props.Rows = ""
' Case-insensitive comparison with an empty string, so a blank path selects the drive listing.
If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.Текст1").Props.Text) = UCase("")) then
RunProj.GetObjFromUniqName("Окно1.ПамятьФайлы").Props.Value = RunProj.GetObjFromUniqName("_Полезные объекты._Файлы и папки").Props.Getdrives()
' The count of ";"-separated items sets the loop bound, and the loop reads item N by this 1-based
' index.
RunProj.GetObjFromUniqName("Окно1.ПамятьЧислоФайлов").Props.Value = RunProj.GetObjFromUniqName("_Полезные объекты._Текст").Props.Splitcount(RunProj.GetObjFromUniqName("Окно1.ПамятьФайлы").Props.Value,";")
RunProj.GetObjFromUniqName("Окно1.ПамятьСчетчик").Props.Value = 1
Do While returnBoolean(ToDouble(RunProj.GetObjFromUniqName("Окно1.ПамятьСчетчик").Props.Value) <= RunProj.GetObjFromUniqName("Окно1.ПамятьЧислоФайлов").Props.Value)
' Letting the message loop run keeps the form responsive and repaints the percentage label, but
' other event handlers may run between iterations.
Application.DoEvents()
RunProj.GetObjFromUniqName("Окно1.ПамятьФайл").Props.Value = RunProj.GetObjFromUniqName("_Полезные объекты._Текст").Props.Split(RunProj.GetObjFromUniqName("Окно1.ПамятьФайлы").Props.Value,";",RunProj.GetObjFromUniqName("Окно1.ПамятьСчетчик").Props.Value)
RunProj.GetObjFromUniqName("Окно1.ПамятьФайл").Props.Value = RunProj.GetObjFromUniqName("_Полезные объекты._Текст").Props.Trimall(RunProj.GetObjFromUniqName("Окно1.ПамятьФайл").Props.Value)
' Each row is appended as a ", " separator followed by three quoted cells joined by " | ", with "<
' Диск >" in the type column and "0" as the size.
RunProj.GetObjFromUniqName("Окно1.Таблица1").Props.Rows = RunProj.GetObjFromUniqName("Окно1.Таблица1").Props.Rows & ", """ & RunProj.GetObjFromUniqName("Окно1.ПамятьФайл").Props.Value & """ | ""< Диск >"" | ""0"""
' Progress is counter over count times 100, rounded; for example, item 3 of 4 gives 75, shown as
' "75%".
RunProj.GetObjFromUniqName("Окно1.НадписьЗагрузка").Props.Text = Props.Round(100*(RunProj.GetObjFromUniqName("Окно1.ПамятьСчетчик").Props.Value / (RunProj.GetObjFromUniqName("Окно1.ПамятьЧислоФайлов").Props.Value))) & "%"
RunProj.GetObjFromUniqName("Окно1.ПамятьСчетчик").Props.Value = ToDouble(RunProj.GetObjFromUniqName("Окно1.ПамятьСчетчик").Props.Value)+1
Loop
Else
' Subfolders of the typed path are listed first, and files are listed only after them.
RunProj.GetObjFromUniqName("Окно1.ПамятьФайлы").Props.Value = RunProj.GetObjFromUniqName("_Полезные объекты._Файлы и папки").Props.Getpaths(RunProj.GetObjFromUniqName("Окно1.Текст1").Props.Text)
' An empty result skips the folder loop, but the counter then keeps whatever value it already had
' for the 99999 check below.
If returnBoolean(RunProj.GetObjFromUniqName("Окно1.ПамятьФайлы").Props.Value <> "") then
RunProj.GetObjFromUniqName("Окно1.ПамятьЧислоФайлов").Props.Value = RunProj.GetObjFromUniqName("_Полезные объекты._Текст").Props.Splitcount(RunProj.GetObjFromUniqName("Окно1.ПамятьФайлы").Props.Value,";")
RunProj.GetObjFromUniqName("Окно1.ПамятьСчетчик").Props.Value = 1
Do While returnBoolean(ToDouble(RunProj.GetObjFromUniqName("Окно1.ПамятьСчетчик").Props.Value) <= RunProj.GetObjFromUniqName("Окно1.ПамятьЧислоФайлов").Props.Value)
Application.DoEvents()
RunProj.GetObjFromUniqName("Окно1.ПамятьФайл").Props.Value = RunProj.GetObjFromUniqName("_Полезные объекты._Текст").Props.Split(RunProj.GetObjFromUniqName("Окно1.ПамятьФайлы").Props.Value,";",RunProj.GetObjFromUniqName("Окно1.ПамятьСчетчик").Props.Value)
RunProj.GetObjFromUniqName("Окно1.ПамятьФайл").Props.Value = RunProj.GetObjFromUniqName("_Полезные объекты._Текст").Props.Trimall(RunProj.GetObjFromUniqName("Окно1.ПамятьФайл").Props.Value)
' Only the name without extension is kept for the first column of a folder row.
RunProj.GetObjFromUniqName("Окно1.ПамятьФайл").Props.Value = RunProj.GetObjFromUniqName("_Полезные объекты._Файлы и папки").Props.Getfilenamewithoutextension(RunProj.GetObjFromUniqName("Окно1.ПамятьФайл").Props.Value)
RunProj.GetObjFromUniqName("Окно1.Таблица1").Props.Rows = RunProj.GetObjFromUniqName("Окно1.Таблица1").Props.Rows & ", """ & RunProj.GetObjFromUniqName("Окно1.ПамятьФайл").Props.Value & """ | ""< Папка >"" | ""0"""
RunProj.GetObjFromUniqName("Окно1.НадписьЗагрузка").Props.Text = Props.Round(100*(RunProj.GetObjFromUniqName("Окно1.ПамятьСчетчик").Props.Value / (RunProj.GetObjFromUniqName("Окно1.ПамятьЧислоФайлов").Props.Value))) & "%"
RunProj.GetObjFromUniqName("Окно1.ПамятьСчетчик").Props.Value = ToDouble(RunProj.GetObjFromUniqName("Окно1.ПамятьСчетчик").Props.Value)+1
Loop
' UCase turns both sides into strings, so this matches when the counter reads 99999, and the
' handler then returns without listing files or calling Zavershit.
If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.ПамятьСчетчик").Props.Value) = UCase(99999)) = True then
Exit Sub
End If
End If
' The file listing comes from the same typed path and reuses the shared list, count, item and
' counter objects, overwriting their folder values.
RunProj.GetObjFromUniqName("Окно1.ПамятьФайлы").Props.Value = RunProj.GetObjFromUniqName("_Полезные объекты._Файлы и папки").Props.Getfiles(RunProj.GetObjFromUniqName("Окно1.Текст1").Props.Text)
If returnBoolean(RunProj.GetObjFromUniqName("Окно1.ПамятьФайлы").Props.Value <> "") then
RunProj.GetObjFromUniqName("Окно1.ПамятьЧислоФайлов").Props.Value = RunProj.GetObjFromUniqName("_Полезные объекты._Текст").Props.Splitcount(RunProj.GetObjFromUniqName("Окно1.ПамятьФайлы").Props.Value,";")
RunProj.GetObjFromUniqName("Окно1.ПамятьСчетчик").Props.Value = 1
Do While returnBoolean(ToDouble(RunProj.GetObjFromUniqName("Окно1.ПамятьСчетчик").Props.Value) <= RunProj.GetObjFromUniqName("Окно1.ПамятьЧислоФайлов").Props.Value)
Application.DoEvents()
RunProj.GetObjFromUniqName("Окно1.ПамятьФайл").Props.Value = RunProj.GetObjFromUniqName("_Полезные объекты._Текст").Props.Split(RunProj.GetObjFromUniqName("Окно1.ПамятьФайлы").Props.Value,";",RunProj.GetObjFromUniqName("Окно1.ПамятьСчетчик").Props.Value)
RunProj.GetObjFromUniqName("Окно1.ПамятьФайл").Props.Value = RunProj.GetObjFromUniqName("_Полезные объекты._Текст").Props.Trimall(RunProj.GetObjFromUniqName("Окно1.ПамятьФайл").Props.Value)
RunProj.GetObjFromUniqName("Окно1.ПамятьРасширения").Props.Value = RunProj.GetObjFromUniqName("_Полезные объекты._Файлы и папки").Props.Getextension(RunProj.GetObjFromUniqName("Окно1.ПамятьФайл").Props.Value)
' The size is computed in bytes and divided by 1024, so 5120 bytes becomes 5.
RunProj.GetObjFromUniqName("Окно1.ПамятьРазмер").Props.Value = RunProj.GetObjFromUniqName("_Полезные объекты._Файлы и папки").Props.Getfilesize(RunProj.GetObjFromUniqName("Окно1.ПамятьФайл").Props.Value) / 1024
' The rounded size is stored back as text with a unit suffix, for example "5 Кб".
RunProj.GetObjFromUniqName("Окно1.ПамятьРазмер").Props.Value = Props.Round(RunProj.GetObjFromUniqName("Окно1.ПамятьРазмер").Props.Value) & " Кб"
RunProj.GetObjFromUniqName("Окно1.ПамятьФайл").Props.Value = RunProj.GetObjFromUniqName("_Полезные объекты._Файлы и папки").Props.Getfilenamewithoutextension(RunProj.GetObjFromUniqName("Окно1.ПамятьФайл").Props.Value)
' File rows carry the name without extension, the extension and the size text, and these are read
' from the memory objects before the next item overwrites them.
RunProj.GetObjFromUniqName("Окно1.Таблица1").Props.Rows = RunProj.GetObjFromUniqName("Окно1.Таблица1").Props.Rows & ", """ & RunProj.GetObjFromUniqName("Окно1.ПамятьФайл").Props.Value & """ | """ & RunProj.GetObjFromUniqName("Окно1.ПамятьРасширения").Props.Value & """ | """ & RunProj.GetObjFromUniqName("Окно1.ПамятьРазмер").Props.Value & """"
RunProj.GetObjFromUniqName("Окно1.НадписьЗагрузка").Props.Text = Props.Round(100*(RunProj.GetObjFromUniqName("Окно1.ПамятьСчетчик").Props.Value / (RunProj.GetObjFromUniqName("Окно1.ПамятьЧислоФайлов").Props.Value))) & "%"
RunProj.GetObjFromUniqName("Окно1.ПамятьСчетчик").Props.Value = ToDouble(RunProj.GetObjFromUniqName("Окно1.ПамятьСчетчик").Props.Value)+1
Loop
End If
End If
' Completion of the event is signalled only on this path that runs to the end.
Sobyt.Zavershit()
End Sub
End Module
