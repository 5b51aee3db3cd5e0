' Declares module-wide fields, all marked WithEvents and all created by their own initializers, so
' every object already exists the first time any member of the module is used. The field names
' group them by prefix (Окно10, Окно20, _Полезные_объекты0), and the grouping carries no behaviour
' beyond naming. Because the module is Partial, its other parts can bind to these objects through
' Handles clauses. Assigning a new instance to one of these fields moves those bindings from the
' old object to the new one.
Partial Module CodeAlg

    ''' <summary>
    ''' The initializers run once, during the module's shared initialization, before any handler can
    ''' see the fields; Окно10Окно10 is the first of three separate runF instances in this module.
    ''' </summary>
    Public WithEvents Окно10Окно10 As New runF
    Public WithEvents Окно10Окно_печати10 As New runPrD
    Public WithEvents Окно10Окно_открытия10 As New runOD
    Public WithEvents Окно10Окно_сохранения10 As New runSD
    Public WithEvents Окно10Окно_цвета10 As New runCD
    Public WithEvents Окно10Окно_шрифта10 As New runFD
    ''' <summary>
    ''' Both memory fields get their own runM instance, created one after the other by their own
    ''' initializers.
    ''' </summary>
    Public WithEvents Окно10ПамятьТекущийФайл0 As New runM
    Public WithEvents Окно10ПамятьФайлИзменяли0 As New runM
    Public WithEvents Окно10Меню10 As New runMM
    Public WithEvents Окно10МенюФайл0 As New runMMs
    Public WithEvents Окно10МенюФайлСоздать0 As New runMMs
    Public WithEvents Окно10МенюФайлОткрыть0 As New runMMs
    Public WithEvents Окно10МенюФайлСохранить0 As New runMMs
    Public WithEvents Окно10МенюФайлСохранитьКак0 As New runMMs
    ''' <summary>
    ''' Separator entries are built from runMMs, the same type as the command entries, so they
    ''' expose exactly the same events as the entries around them.
    ''' </summary>
    Public WithEvents Окно10МенюФайлРазделитель10 As New runMMs
    Public WithEvents Окно10МенюФайлПечать0 As New runMMs
    Public WithEvents Окно10МенюФайлПросмотр0 As New runMMs
    Public WithEvents Окно10МенюФайлРазделитель20 As New runMMs
    Public WithEvents Окно10МенюФайлВыход0 As New runMMs
    Public WithEvents Окно10МенюПравка0 As New runMMs
    Public WithEvents Окно10МенюПравкаОтменить0 As New runMMs
    Public WithEvents Окно10МенюПравкаПовторить0 As New runMMs
    Public WithEvents Окно10МенюПравкаРазделитель10 As New runMMs
    ''' <summary>
    ''' From here on the fields are Friend instead of Public, so only code in this assembly can
    ''' reach them, while the module itself can still handle their events.
    ''' </summary>
    Friend WithEvents Окно10МенюПравкаКопировать0 As New runMMs
    Friend WithEvents Окно10МенюПравкаВырезать0 As New runMMs
    Friend WithEvents Окно10МенюПравкаВставить0 As New runMMs
    Friend WithEvents Окно10МенюПравкаУдалить0 As New runMMs
    Friend WithEvents Окно10МенюПравкаРазделитель20 As New runMMs
    Friend WithEvents Окно10МенюПравкаЦветТекста0 As New runMMs
    Friend WithEvents Окно10МенюПравкаЦветВыделения0 As New runMMs
    Friend WithEvents Окно10МенюПравкаШрифт0 As New runMMs
    Friend WithEvents Окно10МенюПравкаРазделитель30 As New runMMs
    Friend WithEvents Окно10МенюПравкаВыделитьВсё0 As New runMMs
    Friend WithEvents Окно10МенюПомощь0 As New runMMs
    Friend WithEvents Окно10МенюПомощьОПрограмме0 As New runMMs
    Friend WithEvents Окно10Панель_инструментов10 As New runTPl
    Friend WithEvents Окно10ИнструментСоздать0 As New runMMs
    Friend WithEvents Окно10ИнструментОткрыть0 As New runMMs
    Friend WithEvents Окно10ИнструментСохранить0 As New runMMs
    Friend WithEvents Окно10ИнструментРазделитель10 As New runMMs
    Friend WithEvents Окно10ИнструментОтменить0 As New runMMs
    Friend WithEvents Окно10ИнструментПовторить0 As New runMMs
    Friend WithEvents Окно10ИнструментРазделитель20 As New runMMs
    Friend WithEvents Окно10ИнструментЦветТекста0 As New runMMs
    ''' <summary>
    ''' Each colour tool has two separate fields, the 0 and 20 variants, and each field gets its own
    ''' runMMs object.
    ''' </summary>
    Friend WithEvents Окно10ИнструментЦветТекста20 As New runMMs
    Friend WithEvents Окно10ИнструментЦветВыделения0 As New runMMs
    Friend WithEvents Окно10ИнструментЦветВыделения20 As New runMMs
    Friend WithEvents Окно10ИнструментРазделитель30 As New runMMs
    Friend WithEvents Окно10ИнструментЖирный0 As New runMMs
    Friend WithEvents Окно10ИнструментКурсив0 As New runMMs
    Friend WithEvents Окно10ИнструментПодчеркнутый0 As New runMMs
    Friend WithEvents Окно10ИнструментРазмер0 As New runMMs
    ''' <summary>
    ''' The nine numbered size entries, Размеры1 through Размеры9, are separate objects from Размер0
    ''' and from each other.
    ''' </summary>
    Friend WithEvents Окно10ИнструментРазмеры1 As New runMMs
    Friend WithEvents Окно10ИнструментРазмеры2 As New runMMs
    Friend WithEvents Окно10ИнструментРазмеры3 As New runMMs
    Friend WithEvents Окно10ИнструментРазмеры4 As New runMMs
    Friend WithEvents Окно10ИнструментРазмеры5 As New runMMs
    Friend WithEvents Окно10ИнструментРазмеры6 As New runMMs
    Friend WithEvents Окно10ИнструментРазмеры7 As New runMMs
    Friend WithEvents Окно10ИнструментРазмеры8 As New runMMs
    Friend WithEvents Окно10ИнструментРазмеры9 As New runMMs
    Friend WithEvents Окно10ИнструментРазделитель40 As New runMMs
    Friend WithEvents Окно10ИнструментСдвигПраво0 As New runMMs
    Friend WithEvents Окно10ИнструментСдвигЛево0 As New runMMs
    Friend WithEvents Окно10ИнструментРазделитель50 As New runMMs
    Friend WithEvents Окно10ИнструментТекстСлева0 As New runMMs
    Friend WithEvents Окно10ИнструментТекстЦентр0 As New runMMs
    Friend WithEvents Окно10ИнструментТекстСправа0 As New runMMs
    Friend WithEvents Окно10Текстовый_документ10 As New runRT
    ''' <summary>
    ''' A second runF instance, separate from Окно10Окно10, starts the Окно20 group.
    ''' </summary>
    Friend WithEvents Окно20Окно20 As New runF
    Friend WithEvents Окно20Надпись10 As New runLb
    Friend WithEvents Окно20Рисунок10 As New runPb
    Friend WithEvents Окно20Кнопка10 As New runB
    ''' <summary>
    ''' A third runF instance heads the group of PoleznieObj fields that follows.
    ''' </summary>
    Friend WithEvents _Полезные_объекты0_Полезные_объекты0 As New runF
    ''' <summary>
    ''' Each PoleznieObj receives a string built from its field name: the group prefix is dropped,
    ''' the leading underscore is kept, underscores become spaces and the trailing 0 is removed; for
    ''' example, _Полезные_объекты0_Файлы_и_папки0 receives "_Файлы и папки".
    ''' </summary>
    Friend WithEvents _Полезные_объекты0_Экран0 As New PoleznieObj("_Экран")
    Friend WithEvents _Полезные_объекты0_Файлы_и_папки0 As New PoleznieObj("_Файлы и папки")
    Friend WithEvents _Полезные_объекты0_Прерывания0 As New PoleznieObj("_Прерывания")
    Friend WithEvents _Полезные_объекты0_Система0 As New PoleznieObj("_Система")
    Friend WithEvents _Полезные_объекты0_Реестр0 As New PoleznieObj("_Реестр")
    Friend WithEvents _Полезные_объекты0_Вызвать_событие0 As New PoleznieObj("_Вызвать событие")
    Friend WithEvents _Полезные_объекты0_Текст0 As New PoleznieObj("_Текст")
    Friend WithEvents _Полезные_объекты0_Показать_сообщение0 As New PoleznieObj("_Показать сообщение")
    Friend WithEvents _Полезные_объекты0_Дата0 As New PoleznieObj("_Дата")
    Friend WithEvents _Полезные_объекты0_Расширенные_возможности0 As New PoleznieObj("_Расширенные возможности")

End Module
