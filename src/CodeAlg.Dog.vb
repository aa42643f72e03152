' Wires the runtime event handlers for the Dog form and for the forms Про програму, Ми вконтакте,
' Фото, Меню, Журнал and _Полезные объекты. Each of these forms gets the same pair of handlers: a
' Disposed handler that ends the application when its MainForm property passes DaOrNet, and a
' FormClosing handler that cancels the close, exits, or hides the form instead of closing it. The
' handlers with the Nado and End suffixes do fixed work with no guard. Every other handler returns
' at once while RunProj.isINITIALIZATED is set, and otherwise places its body between a new
' PropertysSobyt and its Zavershit call. Those bodies reach the browser, buttons, timer and other
' forms by unique name through RunProj.GetObjFromUniqName, and proj.isCLOSING is the shared flag
' that carries one form's exit through the closing handlers of the rest.
Partial Module CodeAlg
    ''' <summary>
    ''' The handlers below are connected to these WithEvents fields by their Handles clauses, and
    ''' follow whatever object the start puts into each field.
    ''' </summary>
    Public WithEvents Dog0Dog0 As runF
    Public WithEvents Dog0Браузер10 As runW
    Public WithEvents Dog0Кнопка10 As runB
    Public WithEvents Dog0Кнопка20 As runB
    Public WithEvents Dog0Кнопка30 As runB
    Public WithEvents Dog0Кнопка40 As runB
    Public WithEvents Dog0Кнопка50 As runB
    Public WithEvents Dog0Кнопка60 As runB
    Public WithEvents Dog0Кнопка70 As runB
    Public WithEvents Dog0Кнопка80 As runB
    Public WithEvents Dog0Кнопка90 As runB
    Public WithEvents Dog0Текст10 As runT

#Region "Форма.Dog"
    Sub Dog0Dog0_DisposedEnd(sender As Object, e As System.EventArgs) Handles Dog0Dog0.Disposed
        ' isCLOSING is set before Application.Exit because Exit raises FormClosing on each open
        ' form. The FormClosing handlers below let a close through only when this flag is set or
        ' the form is the main one, so without it every secondary form would cancel and the exit
        ' would stop.
        If DaOrNet(Dog0Dog0.Props.MainForm) Then
            proj.isCLOSING = True
            Application.Exit()
        End If
    End Sub

    Sub Dog0Dog0_FormClosingNado(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Dog0Dog0.FormClosing
        ' ForbidClose is tested before isCLOSING, so a form with it set cancels every close,
        ' including the one raised by Application.Exit during shutdown.
        If DaOrNet(Dog0Dog0.Props.ForbidClose) Then
            e.Cancel = True
        Else
            ' This is a single-line If. MainForm is compared with the trans result through UCase
            ' on both sides, so letter case does not matter, and Or evaluates both operands. The
            ' Then branch hides the form and exits. The Else branch cancels the close and only
            ' hides the form, so the same object stays for the Show calls made from the click
            ' handlers further down.
            If UCase(Dog0Dog0.Props.MainForm) = UCase(trans("Да", False, False, False, False)) Or proj.isCLOSING Then Dog0Dog0.Hide() : Application.Exit() Else e.Cancel = True : Dog0Dog0.Hide()
        End If
    End Sub
#End Region
#Region "Браузер.Dog"
    ''' <summary>
    ''' This handler and Dog0Браузер10_Statustextchanged below both handle StatusTextChanged; this
    ''' one runs even while RunProj.isINITIALIZATED is set.
    ''' </summary>
    Sub Dog0Браузер10_StatusTextChangedNado(sender As Object, e As EventArgs) Handles Dog0Браузер10.StatusTextChanged
        ' sender is typed Object, so StatusText and lastLink are resolved late-bound at run time.
        ' AndAlso skips the URI test for an empty status, and RelativeOrAbsolute accepts relative
        ' strings as well as absolute ones. A status that fails the test leaves lastLink at the
        ' last value that passed.
        If sender.StatusText <> "" AndAlso Uri.IsWellFormedUriString(sender.StatusText, UriKind.RelativeOrAbsolute) Then
            sender.lastLink = sender.StatusText
        End If
    End Sub
#End Region
#Region "Текст.Dog"
    Sub Dog0Браузер10_NewWindowNado(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Dog0Браузер10.NewWindow
        ' The shared routine gets this browser's own event args, so any cancellation it sets on e
        ' applies to this browser's new window.
        WebBrowser_NewWindowNado(sender, e)
    End Sub

    Sub Dog0Текст10_KeyPressNado(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Dog0Текст10.KeyPress
        ' The result becomes e.Handled: True makes the text box drop the typed character, and
        ' False lets it through.
        e.Handled = TextBoxAllow(sender, e)
    End Sub
#End Region
#Region "Секундомер.Dog"
    Sub Dog0Секундомер10_TickNado(sender As Object, e As EventArgs) Handles Dog0Секундомер10.Tick
        ' This runs on every tick without the isINITIALIZATED guard, so the count also advances
        ' when Dog0Секундомер10_Tick returns early.
        Dog0Секундомер10.Props.IntervalCount += 1
    End Sub
#End Region
#Region "Текст2.Dog"
    Sub Dog0Текст20_KeyPressNado(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Dog0Текст20.KeyPress
        ' This uses the same TextBoxAllow filter as Dog0Текст10, so both text boxes accept exactly
        ' the same characters.
        e.Handled = TextBoxAllow(sender, e)
    End Sub
#End Region

#Region "Про програму.Про програму"
    Sub Про_програму0Про_програму0_DisposedEnd(sender As Object, e As System.EventArgs) Handles Про_програму0Про_програму0.Disposed
        ' When Про програму is the main form, its disposal ends the whole application, and
        ' isCLOSING keeps the other forms from cancelling.
        If DaOrNet(Про_програму0Про_програму0.Props.MainForm) Then
            proj.isCLOSING = True
            Application.Exit()
        End If
    End Sub

    Sub Про_програму0Про_програму0_FormClosingNado(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Про_програму0Про_програму0.FormClosing
        If DaOrNet(Про_програму0Про_програму0.Props.ForbidClose) Then
            e.Cancel = True
        Else
            ' As on the Dog form, a user close of a secondary Про програму only hides it, so
            ' Dog0Кнопка70_Click can show it again.
            If UCase(Про_програму0Про_програму0.Props.MainForm) = UCase(trans("Да", False, False, False, False)) Or proj.isCLOSING Then Про_програму0Про_програму0.Hide() : Application.Exit() Else e.Cancel = True : Про_програму0Про_програму0.Hide()
        End If
    End Sub
#End Region
#Region "Ми вконтакте.Ми вконтакте"
    Sub Ми_вконтакте0Ми_вконтакте0_DisposedEnd(sender As Object, e As System.EventArgs) Handles Ми_вконтакте0Ми_вконтакте0.Disposed
        If DaOrNet(Ми_вконтакте0Ми_вконтакте0.Props.MainForm) Then
            proj.isCLOSING = True
            Application.Exit()
        End If
    End Sub

    Sub Ми_вконтакте0Ми_вконтакте0_FormClosingNado(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Ми_вконтакте0Ми_вконтакте0.FormClosing
        If DaOrNet(Ми_вконтакте0Ми_вконтакте0.Props.ForbidClose) Then
            e.Cancel = True
        Else
            ' Ми вконтакте follows the same rule, which is what lets Dog0Кнопка80_Click reopen it.
            If UCase(Ми_вконтакте0Ми_вконтакте0.Props.MainForm) = UCase(trans("Да", False, False, False, False)) Or proj.isCLOSING Then Ми_вконтакте0Ми_вконтакте0.Hide() : Application.Exit() Else e.Cancel = True : Ми_вконтакте0Ми_вконтакте0.Hide()
        End If
    End Sub
#End Region

#Region "Фото.Фото"
    Sub Фото0Фото0_DisposedEnd(sender As Object, e As System.EventArgs) Handles Фото0Фото0.Disposed
        If DaOrNet(Фото0Фото0.Props.MainForm) Then
            proj.isCLOSING = True
            Application.Exit()
        End If
    End Sub

    Sub Фото0Фото0_FormClosingNado(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Фото0Фото0.FormClosing
        If DaOrNet(Фото0Фото0.Props.ForbidClose) Then
            e.Cancel = True
        Else
            ' Фото follows the same rule; it is reshown from the timer's Tick handler.
            If UCase(Фото0Фото0.Props.MainForm) = UCase(trans("Да", False, False, False, False)) Or proj.isCLOSING Then Фото0Фото0.Hide() : Application.Exit() Else e.Cancel = True : Фото0Фото0.Hide()
        End If
    End Sub
#End Region

#Region "Меню.Меню"
    Sub Меню0Меню0_DisposedEnd(sender As Object, e As System.EventArgs) Handles Меню0Меню0.Disposed
        If DaOrNet(Меню0Меню0.Props.MainForm) Then
            proj.isCLOSING = True
            Application.Exit()
        End If
    End Sub

    Sub Меню0Меню0_FormClosingNado(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Меню0Меню0.FormClosing
        If DaOrNet(Меню0Меню0.Props.ForbidClose) Then
            e.Cancel = True
        Else
            If UCase(Меню0Меню0.Props.MainForm) = UCase(trans("Да", False, False, False, False)) Or proj.isCLOSING Then Меню0Меню0.Hide() : Application.Exit() Else e.Cancel = True : Меню0Меню0.Hide()
        End If
    End Sub
#End Region

#Region "Журнал.Журнал"
    Sub Журнал0Журнал0_DisposedEnd(sender As Object, e As System.EventArgs) Handles Журнал0Журнал0.Disposed
        If DaOrNet(Журнал0Журнал0.Props.MainForm) Then
            proj.isCLOSING = True
            Application.Exit()
        End If
    End Sub

    Sub Журнал0Журнал0_FormClosingNado(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Журнал0Журнал0.FormClosing
        If DaOrNet(Журнал0Журнал0.Props.ForbidClose) Then
            e.Cancel = True
        Else
            If UCase(Журнал0Журнал0.Props.MainForm) = UCase(trans("Да", False, False, False, False)) Or proj.isCLOSING Then Журнал0Журнал0.Hide() : Application.Exit() Else e.Cancel = True : Журнал0Журнал0.Hide()
        End If
    End Sub
#End Region

#Region "Полезные объекты.Полезные объекты"
    Sub _Полезные_объекты0_Полезные_объекты0_DisposedEnd(sender As Object, e As System.EventArgs) Handles _Полезные_объекты0_Полезные_объекты0.Disposed
        If DaOrNet(_Полезные_объекты0_Полезные_объекты0.Props.MainForm) Then
            proj.isCLOSING = True
            Application.Exit()
        End If
    End Sub

    Sub _Полезные_объекты0_Полезные_объекты0_FormClosingNado(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles _Полезные_объекты0_Полезные_объекты0.FormClosing
        If DaOrNet(_Полезные_объекты0_Полезные_объекты0.Props.ForbidClose) Then
            e.Cancel = True
        Else
            If UCase(_Полезные_объекты0_Полезные_объекты0.Props.MainForm) = UCase(trans("Да", False, False, False, False)) Or proj.isCLOSING Then _Полезные_объекты0_Полезные_объекты0.Hide() : Application.Exit() Else e.Cancel = True : _Полезные_объекты0_Полезные_объекты0.Hide()
        End If
    End Sub
#End Region

    Sub Dog0Dog0_Created(sender As Object, e As System.EventArgs) Handles Dog0Dog0.Load
        ' While RunProj.isINITIALIZATED is True, the handler returns before any PropertysSobyt is
        ' built, so neither the body nor Zavershit runs for this event.
        If RunProj.isINITIALIZATED Then Exit Sub
        ' Load has no body, yet construction and Zavershit still run for the "Создание" event
        ' name.
        Dim s As New PropertysSobyt(Dog0Dog0.MyObj, e, Nothing, "Создание") : s.Zavershit()
    End Sub

    Sub Dog0Браузер10_Filedownload(sender As Object, e As EventArgs) Handles Dog0Браузер10.FileDownload
        If RunProj.isINITIALIZATED Then Exit Sub
        ' The body sits between construction and Zavershit with no Try/Finally, so an exception in
        ' the body leaves Zavershit uncalled.
        Dim s As New PropertysSobyt(Dog0Браузер10.MyObj, e, Nothing, "Страница загружается")
        ' This appends the browser's Documenttitle to the list on the Журнал form as it stands
        ' when FileDownload fires.
        RunProj.GetObjFromUniqName("Журнал.Большой список1").Props.Itemsadd(RunProj.GetObjFromUniqName("Dog.Браузер1").Props.Documenttitle)
        ' These "Да" values are written back as "Нет" by Documentcompleted, so Рисунок5 stays
        ' enabled and Рисунок2 visible only between the two events.
        RunProj.GetObjFromUniqName("Dog.Рисунок5").Props.Enabled = "Да"
        RunProj.GetObjFromUniqName("Dog.Рисунок2").Props.Visible = "Да"
        s.Zavershit()
    End Sub

    Sub Dog0Браузер10_Documentcompleted(sender As Object, e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles Dog0Браузер10.DocumentCompleted
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim s As New PropertysSobyt(Dog0Браузер10.MyObj, e, Nothing, "Страница загрузилась")
        RunProj.GetObjFromUniqName("Dog.Рисунок5").Props.Enabled = "Нет"
        RunProj.GetObjFromUniqName("Dog.Рисунок2").Props.Visible = "Нет"
        s.Zavershit()
    End Sub

    Sub Dog0Браузер10_Statustextchanged(sender As Object, e As EventArgs) Handles Dog0Браузер10.StatusTextChanged
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim s As New PropertysSobyt(Dog0Браузер10.MyObj, e, Nothing, "Статусная строка изменилась")
        ' This copies the browser's Statustext into Dog.Надпись3 on every change. It runs
        ' alongside the Nado handler, which also records lastLink.
        RunProj.GetObjFromUniqName("Dog.Надпись3").Props.Text = RunProj.GetObjFromUniqName("Dog.Браузер1").Props.Statustext
        s.Zavershit()
    End Sub

    Sub Dog0Кнопка10_Click(sender As Object, e As EventArgs) Handles Dog0Кнопка10.Click
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim s As New PropertysSobyt(Dog0Кнопка10.MyObj, e, Nothing, "Клик")
        ' Each navigation button calls one browser method by name; clicks while initializing do
        ' nothing.
        RunProj.GetObjFromUniqName("Dog.Браузер1").Props.Goback()
        s.Zavershit()
    End Sub

    Sub Dog0Кнопка20_Click(sender As Object, e As EventArgs) Handles Dog0Кнопка20.Click
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim s As New PropertysSobyt(Dog0Кнопка20.MyObj, e, Nothing, "Клик")
        RunProj.GetObjFromUniqName("Dog.Браузер1").Props.Goforward()
        s.Zavershit()
    End Sub

    Sub Dog0Кнопка30_Click(sender As Object, e As EventArgs) Handles Dog0Кнопка30.Click
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim s As New PropertysSobyt(Dog0Кнопка30.MyObj, e, Nothing, "Клик")
        ' Refreshpage receives the literal "полностью" as its only argument.
        RunProj.GetObjFromUniqName("Dog.Браузер1").Props.Refreshpage("полностью")
        s.Zavershit()
    End Sub

    Sub Dog0Кнопка40_Click(sender As Object, e As EventArgs) Handles Dog0Кнопка40.Click
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim s As New PropertysSobyt(Dog0Кнопка40.MyObj, e, Nothing, "Клик")
        RunProj.GetObjFromUniqName("Dog.Браузер1").Props.[Stop]()
        s.Zavershit()
    End Sub

    Sub Dog0Кнопка50_Click(sender As Object, e As EventArgs) Handles Dog0Кнопка50.Click
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim s As New PropertysSobyt(Dog0Кнопка50.MyObj, e, Nothing, "Клик")
        RunProj.GetObjFromUniqName("Dog.Браузер1").Props.Gohome()
        s.Zavershit()
    End Sub

    Sub Dog0Кнопка60_Click(sender As Object, e As EventArgs) Handles Dog0Кнопка60.Click
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim s As New PropertysSobyt(Dog0Кнопка60.MyObj, e, Nothing, "Клик")
        ' The URL is taken from Dog.Текст1's Text exactly as typed; nothing here checks it before
        ' assignment.
        RunProj.GetObjFromUniqName("Dog.Браузер1").Props.Url = RunProj.GetObjFromUniqName("Dog.Текст1").Props.Text
        s.Zavershit()
    End Sub

    Sub Dog0Кнопка70_Click(sender As Object, e As EventArgs) Handles Dog0Кнопка70.Click
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim s As New PropertysSobyt(Dog0Кнопка70.MyObj, e, Nothing, "Клик")
        RunProj.GetObjFromUniqName("Про програму.Про програму").Props.Show()
        s.Zavershit()
    End Sub

    Sub Dog0Кнопка80_Click(sender As Object, e As EventArgs) Handles Dog0Кнопка80.Click
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim s As New PropertysSobyt(Dog0Кнопка80.MyObj, e, Nothing, "Клик")
        RunProj.GetObjFromUniqName("Ми вконтакте.Ми вконтакте").Props.Show()
        s.Zavershit()
    End Sub

    Sub Dog0Кнопка90_Click(sender As Object, e As EventArgs) Handles Dog0Кнопка90.Click
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim s As New PropertysSobyt(Dog0Кнопка90.MyObj, e, Nothing, "Клик")
        ' The timer is enabled first, and the screenshot is then written to Фото.Рисунок1. The
        ' Фото form itself is shown from the Tick handler, not here.
        RunProj.GetObjFromUniqName("Dog.Секундомер1").Props.Enabled = "Да"
        ' Screenshot is called with "Да", and its result becomes the picture's Backgroundimage.
        RunProj.GetObjFromUniqName("Фото.Рисунок1").Props.Backgroundimage = RunProj.GetObjFromUniqName("_Полезные объекты._Экран").Props.Screenshot("Да")
        s.Zavershit()
    End Sub

    Sub Dog0Рисунок20_Click(sender As Object, e As EventArgs) Handles Dog0Рисунок20.Click
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim s As New PropertysSobyt(Dog0Рисунок20.MyObj, e, Nothing, "Клик")
        ' This hides Dog.Рисунок2, the same property that Filedownload shows and Documentcompleted
        ' hides.
        RunProj.GetObjFromUniqName("Dog.Рисунок2").Props.Visible = "Нет"
        s.Zavershit()
    End Sub

    Sub Dog0Секундомер10_Tick(sender As Object, e As EventArgs) Handles Dog0Секундомер10.Tick
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim s As New PropertysSobyt(Dog0Секундомер10.MyObj, e, Nothing, "Тикнул")
        ' Neither Tick handler turns the timer off, so Show is called again on each tick while the
        ' timer stays enabled.
        RunProj.GetObjFromUniqName("Фото.Фото").Props.Show()

        s.Zavershit()
    End Sub

    Sub Dog0Кнопка110_Click(sender As Object, e As EventArgs) Handles Dog0Кнопка110.Click
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim s As New PropertysSobyt(Dog0Кнопка110.MyObj, e, Nothing, "Клик")
        ' Меню closes under the same hide-instead-of-close rule, so this click can bring it back
        ' after the user closes it.
        RunProj.GetObjFromUniqName("Меню.Меню").Props.Show()
        s.Zavershit()
    End Sub

End Module
