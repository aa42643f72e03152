' Declares the event sources of the menu, journal and useful-objects sections as public
' module-level WithEvents fields, one field per region, with each region titled by a Group/Item
' path. None is initialized here, so each field stays Nothing until something assigns it. Because
' of WithEvents, any Handles clause in this module that names one of these fields attaches to the
' object when it is assigned and detaches from the old object when the field is replaced.
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Environment
Imports System.Media
Imports Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.Reflection
Partial Module CodeAlg

    '**************************************************************************************
    '****************************** Код `алгоритмического` типа ***************************  
    '************************************************************************************** 

    '**************************************************************************************
    '**************************************** Начало ************************************** 
    '************************************************************************************** 

#Region " __Структура__ "

#Region " Меню/Кнопка2 "

    ''' <summary>
    ''' The field name follows the region path Меню/Кнопка2: the slash becomes 0 and a trailing 0 is
    ''' appended.
    ''' </summary>
    Public WithEvents Меню0Кнопка20 As runB

#End Region

#Region " Журнал/Журнал "

    ''' <summary>
    ''' Buttons and windows in the same group are separate fields, so each object's events bind
    ''' independently.
    ''' </summary>
    Public WithEvents Журнал0Журнал0 As runF

#End Region

#Region " Журнал/Большой список "

    Public WithEvents Журнал0Большой_список10 As runL

#End Region

#Region " Журнал/Кнопка1 "

    Public WithEvents Журнал0Кнопка10 As runB

#End Region

#Region " Журнал/Кнопка2 "

    Public WithEvents Журнал0Кнопка20 As runB

#End Region

#Region " Полезные объекты/Полезные объекты "

    ''' <summary>
    ''' Names in this group start with an underscore and use underscores in place of spaces.
    ''' </summary>
    Public WithEvents _Полезные_объекты0_Полезные_объекты0 As runF

#End Region

#Region " Полезные объекты/Экран "

    ''' <summary>
    ''' This and each following field share one declared type, but each is a separate object with
    ''' its own event binding.
    ''' </summary>
    Public WithEvents _Полезные_объекты0_Экран0 As PoleznieObj
#End Region

#Region " Полезные объекты/Файлы и папки "

    Public WithEvents _Полезные_объекты0_Файлы_и_папки0 As PoleznieObj
#End Region

#Region " Полезные объекты/Прерывания "

    Public WithEvents _Полезные_объекты0_Прерывания0 As PoleznieObj
#End Region

#Region " Полезные объекты/Система "

    Public WithEvents _Полезные_объекты0_Система0 As PoleznieObj
#End Region

#Region " Полезные объекты/Реестр "

    Public WithEvents _Полезные_объекты0_Реестр0 As PoleznieObj
#End Region

#Region " Полезные объекты/Вызвать событие "

    Public WithEvents _Полезные_объекты0_Вызвать_событие0 As PoleznieObj

#End Region

#Region " Полезные объекты/Текст "

    Public WithEvents _Полезные_объекты0_Текст0 As PoleznieObj

#End Region

#Region " Полезные объекты/Показать сообщение "

    Public WithEvents _Полезные_объекты0_Показать_сообщение0 As PoleznieObj

#End Region

#Region " Полезные объекты/Дата "

    Public WithEvents _Полезные_объекты0_Дата0 As PoleznieObj

#End Region

#Region " Полезные объекты/Расширенные возможности "

    Public WithEvents _Полезные_объекты0_Расширенные_возможности0 As PoleznieObj

#End Region

#End Region

End Module
