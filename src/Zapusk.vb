''' <summary>
''' The start: builds the seven windows and every object of them, registers each under its unique
''' name "Window.Object", puts it into its field of CodeAlg and runs the main window Dog.
''' </summary>
Module Zapusk
    Private ReadOnly cveta As Color() = {Color.SteelBlue, Color.OrangeRed, Color.SeaGreen, Color.Goldenrod, Color.MediumPurple, Color.Gray}
    Private nomerCveta As Integer

    Sub Main()
        RunProj.isINITIALIZATED = True
        Dim dog = Sozdat()
        RunProj.isINITIALIZATED = False
        Application.Run(dog)
    End Sub

    Function Sozdat() As runF
        Dim dog = Okno("Dog", 1000, 700)
        dog.Props.MainForm = "Да"
        Dobavit(dog, "Браузер1", New runW)
        Dobavit(dog, "Надпись1", New runLb, "Dog")
        Dobavit(dog, "Панель 1", New runP)
        Dobavit(dog, "Кнопка1", New runB, "Назад")
        Dobavit(dog, "Кнопка2", New runB, "Вперед")
        Dobavit(dog, "Кнопка3", New runB, "Оновити")
        Dobavit(dog, "Кнопка4", New runB, "Стоп")
        Dobavit(dog, "Кнопка5", New runB, "Додому")
        Dobavit(dog, "Надпись2", New runLb, "Адреса:")
        Dobavit(dog, "Текст1", New runT).Width = 300
        Dobavit(dog, "Кнопка6", New runB, "Перейти")
        Dobavit(dog, "Рисунок5", New runPb).Enabled = False
        Dobavit(dog, "Рисунок2", New runPb).Visible = False
        Dobavit(dog, "Панель 5", New runP)
        Dobavit(dog, "Надпись4", New runLb, "Закладки:")
        Dobavit(dog, "Текст2", New runT).Width = 200
        Dobavit(dog, "Надпись5", New runLb, "Додати")
        Dobavit(dog, "Надпись6", New runLb, "Видалити")
        Dobavit(dog, "Список1", New runC).Width = 200
        Dobavit(dog, "Панель 6", New runP)
        Dobavit(dog, "Кнопка7", New runB, "Про програму")
        Dobavit(dog, "Кнопка8", New runB, "Ми вконтакте")
        Dobavit(dog, "Кнопка9", New runB, "Фото")
        Dobavit(dog, "Кнопка11", New runB, "Меню")
        Dobavit(dog, "Кнопка12", New runB, "Журнал")
        Dobavit(dog, "Рисунок3", New runPb)
        Dobavit(dog, "Надпись3", New runLb)
        Dobavit(dog, "Секундомер1", New runTm).Interval = 1000
        Dobavit(dog, "Память1", New runM)

        Dim oProgramme = Okno("Про програму", 400, 400)
        Dobavit(oProgramme, "Рисунок2", New runPb)
        Dobavit(oProgramme, "Надпись1", New runLb, "Dog")
        Dobavit(oProgramme, "Надпись2", New runLb, "Простий веб-браузер")
        Dobavit(oProgramme, "Панель 1", New runP)
        For i = 3 To 14
            Dobavit(oProgramme, "Надпись" & i, New runLb)
        Next

        Dim vk = Okno("Ми вконтакте", 400, 250)
        Dobavit(vk, "Надпись1", New runLb, "Ми вконтакте")
        Dobavit(vk, "Панель 1", New runP)
        For i = 1 To 3
            Dobavit(vk, "Рисунок" & i, New runPb)
            Dobavit(vk, "Кнопка" & i, New runB, {"Сторінка", "Група 1", "Група 2"}(i - 1))
        Next
        Dobavit(vk, "Рисунок4", New runPb)
        Dobavit(vk, "Панель 2", New runP)
        Dobavit(vk, "Надпись2", New runLb)

        Dim foto = Okno("Фото", 700, 500)
        Dim snimok = Dobavit(foto, "Рисунок1", New runPb)
        snimok.Image = Nothing ' the screenshot is its background image
        snimok.Size = New Size(640, 400)
        snimok.BackgroundImageLayout = ImageLayout.Zoom
        Dobavit(foto, "Кнопка1", New runB, "Зберегти")
        Dobavit(foto, "Окно сохранения1", New runSD)

        Dim menu = Okno("Меню", 400, 300)
        Dobavit(menu, "Окно цвета1", New runCD)
        Dobavit(menu, "Надпись1", New runLb, "Колір:")
        Dobavit(menu, "Кнопка1", New runB, "Вибрати")
        Dobavit(menu, "Панель 1", New runP)
        Dobavit(menu, "Надпись2", New runLb, "Картинка завантаження:")
        ' Each picture is followed by the option that puts it on Dog.Рисунок5.
        For i = 1 To 6
            Dobavit(menu, "Рисунок" & i, New runPb)
            Dobavit(menu, "Точка" & {2, 1, 3, 4, 5, 6}(i - 1), New runRB)
        Next
        Dobavit(menu, "Панель 2", New runP)
        Dobavit(menu, "Надпись3", New runLb)
        Dobavit(menu, "Кнопка2", New runB, "Готово")
        Dobavit(menu, "Память1", New runM)

        Dim zhurnal = Okno("Журнал", 450, 400)
        Dobavit(zhurnal, "Большой список1", New runL).Size = New Size(420, 300)
        Dobavit(zhurnal, "Кнопка1", New runB, "Видалити")
        Dobavit(zhurnal, "Кнопка2", New runB, "Очистити")

        Dim poleznye = Okno("_Полезные объекты", 300, 200)
        For Each imya In {"_Экран", "_Файлы и папки", "_Прерывания", "_Система", "_Реестр", "_Вызвать событие", "_Текст", "_Показать сообщение", "_Дата", "_Расширенные возможности"}
            Dobavit(poleznye, imya, New PoleznieObj)
        Next
        Return dog
    End Function

    ''' <summary>A window named imya; its objects flow in a panel that fills it.</summary>
    Private Function Okno(imya As String, shirina As Integer, vysota As Integer) As runF
        Dim f As New runF With {.Text = imya, .Size = New Size(shirina, vysota)}
        f.Controls.Add(New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True})
        Zapisat(imya & "." & imya, f)
        Return f
    End Function

    ''' <summary>Adds the object to the window: a browser fills the window above the panel, the
    ''' other controls take their place in the panel, pictures with a blank placeholder.</summary>
    Private Function Dobavit(okno As runF, imya As String, obj As Object, Optional tekst As String = "") As Object
        Zapisat(okno.Text & "." & imya, obj)
        Dim panel As FlowLayoutPanel = okno.Controls(okno.Controls.Count - 1)
        If TypeOf obj Is runW Then
            panel.Dock = DockStyle.Top
            panel.AutoSize = True
            obj.Dock = DockStyle.Fill
            okno.Controls.Add(obj)
            obj.BringToFront()
        ElseIf TypeOf obj Is Control Then
            obj.Text = tekst
            If TypeOf obj Is ButtonBase OrElse TypeOf obj Is Label Then obj.AutoSize = True
            If TypeOf obj Is runP Then obj.Size = New Size(8, 24) : obj.BackColor = Color.LightGray
            If TypeOf obj Is runPb Then obj.Size = New Size(24, 24) : obj.Image = Zaglushka()
            panel.Controls.Add(obj)
        End If
        Return obj
    End Function

    ''' <summary>Registers obj under its unique name and puts it into its field of CodeAlg: the name
    ''' with " " made "_", "." made "0", and "0" added. A WithEvents field is a property.</summary>
    Private Sub Zapisat(imya As String, obj As Object)
        obj.MyObj = imya
        RunProj.Obekty(imya) = obj
        Dim pole = imya.Replace(" ", "_").Replace(".", "0") & "0"
        Dim svoistvo = GetType(CodeAlg).GetProperty(pole)
        If svoistvo IsNot Nothing Then svoistvo.SetValue(Nothing, obj) Else GetType(CodeAlg).GetField(pole)?.SetValue(Nothing, obj)
    End Sub

    ''' <summary>A blank picture of one colour, the next of the palette each time.</summary>
    Private Function Zaglushka() As Bitmap
        Dim kartinka As New Bitmap(24, 24)
        Using g = Graphics.FromImage(kartinka)
            g.Clear(cveta(nomerCveta Mod cveta.Length))
        End Using
        nomerCveta += 1
        Return kartinka
    End Function
End Module
