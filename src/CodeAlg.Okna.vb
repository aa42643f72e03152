' Event handlers for the Dog, Ми_вконтакте, Фото and Меню windows. Each handler reaches other
' controls through RunProj.GetObjFromUniqName with a "Window.Control" name and reads or sets their
' Props late-bound, which Option Strict Off allows. The windows share a few objects. Dog.Браузер1
' gets its Url from the Dog list and from the Ми_вконтакте buttons. Dog.Список1 gains and loses
' entries through the Dog labels. Dog.Рисунок5 and several Dog backgrounds are set from the Меню
' window.
Option Strict Off
Imports System.Windows.Forms
Imports System.Drawing

Partial Module CodeAlg

Public Sub Dog0Кнопка120_Click(sender As Object, e As System.EventArgs) Handles Dog0Кнопка120.Click
' While RunProj.isINITIALIZATED is True the handler returns at once and does no work; every
' handler in this module starts with the same check.
If RunProj.isINITIALIZATED Then Exit Sub

' Each handler creates s before its action and calls s.Zavershit after it, passing the control's
' MyObj, the event args and the event's display name.
Dim s As New PropertysSobyt( Dog0Кнопка120.MyObj, e, Nothing, "Клик")
RunProj.GetObjFromUniqName("Журнал.Журнал").Props.Show()
s.Zavershit()
End Sub

Public Sub Dog0Список10_Selectedindexchanged(sender As Object, e As System.EventArgs) Handles Dog0Список10.SelectedIndexChanged
If RunProj.isINITIALIZATED Then Exit Sub

Dim s As New PropertysSobyt( Dog0Список10.MyObj, e, Nothing, "Изменение выбранной записи")
' The browser address is the list's selected item itself. Choosing an entry in Список1 opens it,
' and the entries come from Надпись50 clicks.
RunProj.GetObjFromUniqName("Dog.Браузер1").Props.Url = RunProj.GetObjFromUniqName("Dog.Список1").Props.Selecteditem
s.Zavershit()
End Sub

Public Sub Dog0Надпись50_Click(sender As Object, e As System.EventArgs) Handles Dog0Надпись50.Click
If RunProj.isINITIALIZATED Then Exit Sub

Dim s As New PropertysSobyt( Dog0Надпись50.MyObj, e, Nothing, "Клик")
' Tag takes the text of Текст2 first, so the file gets the bookmark of this click. For example, if
' Текст2 holds "b", Tag becomes "b", the file gets "b" and the list gains "b".
RunProj.GetObjFromUniqName("Dog.Память1").Props.Tag = RunProj.GetObjFromUniqName("Dog.Текст2").Props.Text
RunProj.GetObjFromUniqName("_Полезные объекты._Файлы и папки").Props.Saveinfile("\Рисунки\1.txt", RunProj.GetObjFromUniqName("Dog.Память1").Props.Tag, "по умолчанию")
RunProj.GetObjFromUniqName("Dog.Список1").Props.Itemsadd(RunProj.GetObjFromUniqName("Dog.Текст2").Props.Text)
s.Zavershit()
End Sub

Public Sub Dog0Надпись60_Click(sender As Object, e As System.EventArgs) Handles Dog0Надпись60.Click
If RunProj.isINITIALIZATED Then Exit Sub

Dim s As New PropertysSobyt( Dog0Надпись60.MyObj, e, Nothing, "Клик")
' The entry is removed by the selected item's value, not by its position.
RunProj.GetObjFromUniqName("Dog.Список1").Props.Itemsremove(RunProj.GetObjFromUniqName("Dog.Список1").Props.Selecteditem)
s.Zavershit()
End Sub

Public Sub Ми_вконтакте0Кнопка10_Click(sender As Object, e As System.EventArgs) Handles Ми_вконтакте0Кнопка10.Click
If RunProj.isINITIALIZATED Then Exit Sub

Dim s As New PropertysSobyt( Ми_вконтакте0Кнопка10.MyObj, e, Nothing, "Клик")
' These three buttons each set one fixed address on the same Dog.Браузер1 that the list drives.
' They open their page in the Dog window rather than in their own.
RunProj.GetObjFromUniqName("Dog.Браузер1").Props.Url = "social.example/id100000001"
s.Zavershit()
End Sub

Public Sub Ми_вконтакте0Кнопка20_Click(sender As Object, e As System.EventArgs) Handles Ми_вконтакте0Кнопка20.Click
If RunProj.isINITIALIZATED Then Exit Sub

Dim s As New PropertysSobyt( Ми_вконтакте0Кнопка20.MyObj, e, Nothing, "Клик")
RunProj.GetObjFromUniqName("Dog.Браузер1").Props.Url = "social.example/group-one"
s.Zavershit()
End Sub

Public Sub Ми_вконтакте0Кнопка30_Click(sender As Object, e As System.EventArgs) Handles Ми_вконтакте0Кнопка30.Click
If RunProj.isINITIALIZATED Then Exit Sub

Dim s As New PropertysSobyt( Ми_вконтакте0Кнопка30.MyObj, e, Nothing, "Клик")
RunProj.GetObjFromUniqName("Dog.Браузер1").Props.Url = "social.example/group-two"
s.Zavershit()
End Sub

Public Sub Фото0Фото0_Formclosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Фото0Фото0.FormClosing
If RunProj.isINITIALIZATED Then Exit Sub

Dim s As New PropertysSobyt( Фото0Фото0.MyObj, e, Nothing, "Закрытие окна")
' Dog.Секундомер1 belongs to the Dog window, but it is stopped when the Фото window closes.
RunProj.GetObjFromUniqName("Dog.Секундомер1").Props.Stop()
s.Zavershit()
End Sub

Public Sub Фото0Кнопка10_Click(sender As Object, e As System.EventArgs) Handles Фото0Кнопка10.Click
If RunProj.isINITIALIZATED Then Exit Sub

Dim s As New PropertysSobyt( Фото0Кнопка10.MyObj, e, Nothing, "Клик")
' The folder is created before the picture is saved, so Savepicture has a directory to write into.
' The file name is fixed, so each click targets the same фото.jpg. The message is shown before the
' folder is opened.
RunProj.GetObjFromUniqName("_Полезные объекты._Файлы и папки").Props.Createdirectory("D:\Фотографії з браузера Dog")
RunProj.GetObjFromUniqName("_Полезные объекты._Файлы и папки").Props.Savepicture("D:\Фотографії з браузера Dog\фото.jpg", RunProj.GetObjFromUniqName("Фото.Рисунок1").Props.Backgroundimage)
RunProj.GetObjFromUniqName("_Полезные объекты._Показать сообщение").Props.Showmessage("ЗБЕРЕЖЕНО", "ок", "информационное", "")
RunProj.GetObjFromUniqName("_Полезные объекты._Файлы и папки").Props.Opendirectory("D:\Фотографії з браузера Dog")
s.Zavershit()
End Sub

Public Sub Меню0Кнопка10_Click(sender As Object, e As System.EventArgs) Handles Меню0Кнопка10.Click
If RunProj.isINITIALIZATED Then Exit Sub

Dim s As New PropertysSobyt( Меню0Кнопка10.MyObj, e, Nothing, "Клик")
' Wascancel is read after Showdialog returns. Both sides go through UCase, so "нет", "Нет" and
' "НЕТ" all count as not cancelled and apply the colour.
RunProj.GetObjFromUniqName("Меню.Окно цвета1").Props.Showdialog()
If returnBoolean(UCase(RunProj.GetObjFromUniqName("Меню.Окно цвета1").Props.Wascancel) = UCase("Нет")) Then
' The same Dialogcolor is copied into seven Dog controls one by one. Recolouring another control
' needs its own line in this block.
RunProj.GetObjFromUniqName("Dog.Надпись6").Props.Backcolor = RunProj.GetObjFromUniqName("Меню.Окно цвета1").Props.Dialogcolor
RunProj.GetObjFromUniqName("Dog.Надпись5").Props.Backcolor = RunProj.GetObjFromUniqName("Меню.Окно цвета1").Props.Dialogcolor
RunProj.GetObjFromUniqName("Dog.Панель 1").Props.Backcolor = RunProj.GetObjFromUniqName("Меню.Окно цвета1").Props.Dialogcolor
RunProj.GetObjFromUniqName("Dog.Надпись1").Props.Backcolor = RunProj.GetObjFromUniqName("Меню.Окно цвета1").Props.Dialogcolor
RunProj.GetObjFromUniqName("Dog.Рисунок3").Props.Backcolor = RunProj.GetObjFromUniqName("Меню.Окно цвета1").Props.Dialogcolor
RunProj.GetObjFromUniqName("Dog.Надпись2").Props.Backcolor = RunProj.GetObjFromUniqName("Меню.Окно цвета1").Props.Dialogcolor
RunProj.GetObjFromUniqName("Dog.Надпись4").Props.Backcolor = RunProj.GetObjFromUniqName("Меню.Окно цвета1").Props.Dialogcolor
End If
s.Zavershit()
End Sub

Public Sub Меню0Точка20_Checkedchanged(sender As Object, e As System.EventArgs) Handles Меню0Точка20.CheckedChanged
If RunProj.isINITIALIZATED Then Exit Sub

Dim s As New PropertysSobyt( Меню0Точка20.MyObj, e, Nothing, "Изменение отметки")
' The handler does not test whether the point is now checked, so any change of its mark copies the
' picture. Точка20, Точка30 and Точка40 map to Рисунок1, Рисунок3 and Рисунок4.
RunProj.GetObjFromUniqName("Dog.Рисунок5").Props.Image = RunProj.GetObjFromUniqName("Меню.Рисунок1").Props.Image
s.Zavershit()
End Sub

Public Sub Меню0Точка30_Checkedchanged(sender As Object, e As System.EventArgs) Handles Меню0Точка30.CheckedChanged
If RunProj.isINITIALIZATED Then Exit Sub

Dim s As New PropertysSobyt( Меню0Точка30.MyObj, e, Nothing, "Изменение отметки")
RunProj.GetObjFromUniqName("Dog.Рисунок5").Props.Image = RunProj.GetObjFromUniqName("Меню.Рисунок3").Props.Image
s.Zavershit()
End Sub

Public Sub Меню0Точка40_Checkedchanged(sender As Object, e As System.EventArgs) Handles Меню0Точка40.CheckedChanged
If RunProj.isINITIALIZATED Then Exit Sub

Dim s As New PropertysSobyt( Меню0Точка40.MyObj, e, Nothing, "Изменение отметки")
RunProj.GetObjFromUniqName("Dog.Рисунок5").Props.Image = RunProj.GetObjFromUniqName("Меню.Рисунок4").Props.Image
s.Zavershit()
End Sub
End Module
