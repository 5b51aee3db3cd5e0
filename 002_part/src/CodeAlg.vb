Imports System.Math
Imports Microsoft.Win32

Partial Module CodeAlg
    ''' <summary>
    ''' Every field here is Shared module state, built once in declaration order when the module is
    ''' first used, so there is a single instance of each for the whole program.
    ''' </summary>
    Public WithEvents Окно10Окно10 As New runF
    ''' <summary>
    ''' Being WithEvents, each field can be named in a Handles clause, and if a field is later
    ''' reassigned the handlers bound through it follow the new object; initializers run top to
    ''' bottom, so a constructor called here that read a field declared lower down would see
    ''' Nothing.
    ''' </summary>
    Public WithEvents Окно10Надпись10 As New runLb
    ''' <summary>
    ''' Each of these runP fields gets its own New instance, so no two panel fields share one object
    ''' and changing one leaves the others as they were.
    ''' </summary>
    Public WithEvents Окно10ПанельСЗ0 As New runP
    Public WithEvents Окно10ПанельСевер0 As New runP
    Public WithEvents Окно10ПанельСВ0 As New runP
    Public WithEvents Окно10ПанельВосток0 As New runP
    Public WithEvents Окно10ПанельЮВ0 As New runP
    Public WithEvents Окно10ПанельЮг30 As New runP
    Public WithEvents Окно10ПанельЮг20 As New runP
    Public WithEvents Окно10ПанельЮг10 As New runP
    Public WithEvents Окно10ПанельЮЗ0 As New runP
    Public WithEvents Окно10ПанельЗапад0 As New runP
    Public WithEvents Окно10Панель_для_инструментов0 As New runP
    Public WithEvents Окно10Панель_инструментов10 As New runTPl
    ''' <summary>
    ''' The four runMMs fields are likewise distinct objects, each built by its own New.
    ''' </summary>
    Public WithEvents Окно10ИнструментСтоп0 As New runMMs
    Public WithEvents Окно10ИнструментПлей0 As New runMMs
    Public WithEvents Окно10ИнструментЛево0 As New runMMs
    Public WithEvents Окно10ИнструментПраво0 As New runMMs
    ''' <summary>
    ''' The runM fields here and further down are separate instances too, each starting from
    ''' whatever its parameterless constructor sets.
    ''' </summary>
    Public WithEvents Окно10ПамятьПеремещения0 As New runM
    Public WithEvents Окно10ПамятьПеремещенияX0 As New runM
    Public WithEvents Окно10ПамятьПеремещенияY0 As New runM
    Public WithEvents Окно10КнопкаФайл0 As New runB
    Public WithEvents Окно10КнопкаТише0 As New runB
    Public WithEvents Окно10КнопкаГромче0 As New runB
    Public WithEvents Окно10КнопкаСвернуть0 As New runB
    Public WithEvents Окно10КнопкаРазвернуть0 As New runB
    Public WithEvents Окно10КнопкаВыход0 As New runB
    Public WithEvents Окно10Панель_для_бегунка0 As New runP
    Public WithEvents Окно10Окно_открытия10 As New runOD
    Public WithEvents Окно10Панель_20 As New runP
    Public WithEvents Окно10Секундомер10 As New runTm
    Public WithEvents Окно10ПамятьКлавиша0 As New runM
    Public WithEvents Окно10НадписьВремя0 As New runLb
    Public WithEvents Окно10НадписьДорожка0 As New runLb
    Public WithEvents Окно10НадписьБегунок0 As New runLb
    Public WithEvents Окно10ПамятьБегунок0 As New runM
    ''' <summary>
    ''' From here the prefix changes to Окно20; Окно20Окно20 is a different runF object from
    ''' Окно10Окно10, so events raised by one reach only handlers bound to that field.
    ''' </summary>
    Public WithEvents Окно20Окно20 As New runF
    Public WithEvents Окно20Медиа10 As New runMd
    ''' <summary>
    ''' This runF is its own instance, apart from Окно10Окно10 and Окно20Окно20. Each PoleznieObj
    ''' below is a separate object built with its own string argument.
    ''' </summary>
    Public WithEvents _Полезные_объекты0_Полезные_объекты0 As New runF
    ''' <summary>
    ''' Each PoleznieObj gets a string that starts with an underscore, and all ten strings differ,
    ''' so any code telling these objects apart by that argument finds a unique value for each.
    ''' </summary>
    Public WithEvents _Полезные_объекты0_Экран0 As New PoleznieObj("_Экран")
    Public WithEvents _Полезные_объекты0_Файлы_и_папки0 As New PoleznieObj("_Файлы и папки")
    Public WithEvents _Полезные_объекты0_Прерывания0 As New PoleznieObj("_Прерывания")
    Public WithEvents _Полезные_объекты0_Система0 As New PoleznieObj("_Система")
    Public WithEvents _Полезные_объекты0_Реестр0 As New PoleznieObj("_Реестр")
    Public WithEvents _Полезные_объекты0_Вызвать_событие0 As New PoleznieObj("_Вызвать событие")
    Public WithEvents _Полезные_объекты0_Текст0 As New PoleznieObj("_Текст")
    Public WithEvents _Полезные_объекты0_Показать_сообщение0 As New PoleznieObj("_Показать сообщение")
    Public WithEvents _Полезные_объекты0_Дата0 As New PoleznieObj("_Дата")
    ''' <summary>
    ''' As the last initializer in this file, it runs after every field above has been built.
    ''' </summary>
    Public WithEvents _Полезные_объекты0_Расширенные_возможности0 As New PoleznieObj("_Расширенные возможности")
End Module
