' Event handlers for controls on the Меню and Журнал screens, plus a small structure of split,
' text and index arrays. Every handler returns at once while isINITIALIZATED is True. Otherwise it
' builds a PropertysSobyt from its control's MyObj, the event args and a label, does its work, and
' then calls Zavershit on that object.
Imports peremens.RunProj

Partial Module CodeAlg

	Sub Меню0Точка50_Checkedchanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Меню0Точка50.CheckedChanged
		' With this early exit, no PropertysSobyt is created and Zavershit is not called, so the
		' object's start and finish calls always come as a pair.
		If isINITIALIZATED Then Exit Sub

		Dim pr0 As New PropertysSobyt(Меню0Точка50.MyObj, e, Nothing, "Изменение отметки")

		' All six options of Меню write the same target, Dog.Рисунок5; only the source differs, so the
		' last option chosen wins.
		GetObjFromUniqName("Dog.Рисунок5").Props.Image = GetObjFromUniqName("Меню.Рисунок5").Props.Image

		pr0.Zavershit()

	End Sub

	Sub Меню0Точка60_Checkedchanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Меню0Точка60.CheckedChanged
		If isINITIALIZATED Then Exit Sub

		Dim pr0 As New PropertysSobyt(Меню0Точка60.MyObj, e, Nothing, "Изменение отметки")

		' This option copies Рисунок6 into the shared Dog.Рисунок5 target.
		GetObjFromUniqName("Dog.Рисунок5").Props.Image = GetObjFromUniqName("Меню.Рисунок6").Props.Image

		pr0.Zavershit()

	End Sub
	Sub Меню0Точка10_Checkedchanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Меню0Точка10.CheckedChanged
		If isINITIALIZATED Then Exit Sub

		Dim pr0 As New PropertysSobyt(Меню0Точка10.MyObj, e, Nothing, "Изменение отметки")

		GetObjFromUniqName("Dog.Рисунок5").Props.Image = GetObjFromUniqName("Меню.Рисунок2").Props.Image

		pr0.Zavershit()

	End Sub

	Sub Меню0Кнопка20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Меню0Кнопка20.Click
		If isINITIALIZATED Then Exit Sub

		' This handler only opens and completes pr0 and does nothing else.
		Dim pr0 As New PropertysSobyt(Меню0Кнопка20.MyObj, e, Nothing, "Клик")

		pr0.Zavershit()

	End Sub

	Sub Журнал0Кнопка10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Журнал0Кнопка10.Click
		If isINITIALIZATED Then Exit Sub

		Dim pr0 As New PropertysSobyt(Журнал0Кнопка10.MyObj, e, Nothing, "Клик")

		' The list is looked up by name twice, once to remove its current Selecteditem and once to
		' read it.
		GetObjFromUniqName("Журнал.Большой список1").Props.Itemsremove(GetObjFromUniqName("Журнал.Большой список1").Props.Selecteditem)

		pr0.Zavershit()

	End Sub

	Sub Журнал0Кнопка20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Журнал0Кнопка20.Click
		If isINITIALIZATED Then Exit Sub

		Dim pr0 As New PropertysSobyt(Журнал0Кнопка20.MyObj, e, Nothing, "Клик")

		' Clears every entry of the same list, not only the selected one.
		GetObjFromUniqName("Журнал.Большой список1").Props.Clear()

		pr0.Zavershit()

	End Sub

End Module
Public Structure MySplitStruct
	Public splity As String()
	Public texty As String()
	Public indexy() As Integer

	''' <summary>
	''' indexy is left Nothing here.
	''' </summary>
	Sub New(ByVal splits As String(), ByVal texts As String())
		splity = splits
		texty = texts
	End Sub
	''' <summary>
	''' The Boolean is never read; it only separates this ParamArray overload from the two-array
	''' one. splity stays Nothing.
	''' </summary>
	Sub New(ByVal nennuzhnaya_peremennaya As Boolean, ByVal ParamArray texts As String())
		texty = texts
		indexy = {0}
	End Sub
	Sub New(ByVal splits As String(), ByVal texts As String(), ByVal indexs As Integer())
		splity = splits
		texty = texts
		indexy = indexs
	End Sub
	''' <summary>
	''' texty wraps the one string, and indexy starts at the single index 0.
	''' </summary>
	Sub New(ByVal texts As String)
		splity = {0}
		texty = {texts}
		indexy = {0}
	End Sub
End Structure
