''' <summary>
''' Checks window behaviour through the names "Window.Window" that Okno registers for each window.
''' Dog's buttons must show the other windows, and closing a side window only hides it unless
''' ForbidClose keeps it open. Closing Dog must dispose every open window. Allowchars must filter
''' typed keys, and each handled event must write one "object: event" line to standard output.
''' </summary>
Public Class OknaTests
    Inherits Programma

    <Fact>
    Sub StartBuildsTheWindowsAndButtonsOpenThem()
        Zapustit(Sub()
                     Assert.True(dog.Visible)
                     For Each para In {({"Dog.Кнопка7", "Про програму.Про програму"}), ({"Dog.Кнопка8", "Ми вконтакте.Ми вконтакте"}), ({"Dog.Кнопка11", "Меню.Меню"}), ({"Dog.Кнопка12", "Журнал.Журнал"})}
                         Assert.False(Obj(para(1)).Visible)
                         Obj(para(0)).PerformClick()
                         Assert.True(Obj(para(1)).Visible, para(1))
                     Next
                 End Sub)
    End Sub

    <Fact>
    Sub ClosedWindowHidesAndComesBack()
        Zapustit(Sub()
                     Dim okno As runF = Obj("Журнал.Журнал")
                     Obj("Dog.Кнопка12").PerformClick()
                     okno.Close()
                     Assert.False(okno.Visible)
                     ' Not disposed, so the same window object can be shown again by the second
                     ' click.
                     Assert.False(okno.IsDisposed)
                     Assert.False(dog.IsDisposed)
                     Obj("Dog.Кнопка12").PerformClick()
                     Assert.True(okno.Visible)
                 End Sub)
    End Sub

    <Fact>
    Sub ForbidCloseKeepsTheWindowOpen()
        Zapustit(Sub()
                     Dim okno As runF = Obj("Меню.Меню")
                     Obj("Dog.Кнопка11").PerformClick()
                     ' A lower-case "да" is expected to count as Да.
                     okno.Props.ForbidClose = "да"
                     okno.Close()
                     Assert.True(okno.Visible)
                     okno.Props.ForbidClose = "Нет"
                 End Sub)
    End Sub

    <Fact>
    Sub ClosingDogEndsTheProgramWithItsOtherWindows()
        Dim okna As New List(Of runF)
        Zapustit(Sub()
                     For Each knopka In {"Кнопка7", "Кнопка11", "Кнопка12"}
                         Obj("Dog." & knopka).PerformClick()
                     Next
                     okna.AddRange(Application.OpenForms.Cast(Of runF))
                     dog.Close()
                 End Sub)
        ' Dog plus the three windows opened by the buttons.
        Assert.Equal(4, okna.Count)
        Assert.All(okna, Sub(okno) Assert.True(okno.IsDisposed))
    End Sub

    <Fact>
    Sub KeyFilterOfTheTextBoxes()
        Zapustit(Sub()
                     Dim tekst1 As runT = Obj("Dog.Текст1")
                     Dim otkazano = Function(simvol As Char)
                                        Dim e As New KeyPressEventArgs(simvol)
                                        Podnyat(tekst1, "OnKeyPress", e)
                                        Return e.Handled
                                    End Function
                     Assert.False(otkazano("ж"c))
                     ' An empty Allowchars refuses nothing, and e.Handled True means refused. With
                     ' digits and a dot allowed, "ж" is refused but Backspace (ChrW(8)) passes,
                     ' because TextBoxAllow lets any control character through.
                     tekst1.Props.Allowchars = "0123456789."
                     Assert.False(otkazano("7"c))
                     Assert.True(otkazano("ж"c))
                     Assert.False(otkazano(ChrW(8)))
                 End Sub)
    End Sub

    <Fact>
    Sub EveryEventIsReported()
        Dim vyvod As New IO.StringWriter
        Dim bylo = Console.Out
        Console.SetOut(vyvod)
        Try
            Zapustit(Sub()
                         Obj("Dog.Кнопка11").PerformClick()
                         Obj("Меню.Кнопка2").PerformClick()
                     End Sub)
        Finally
            Console.SetOut(bylo)
        End Try
        ' Dog's creation is reported first as "Dog.Dog: Создание", then each click gives one line.
        ' Splitting on both CR and LF accepts either newline convention.
        Assert.Equal({"Dog.Dog: Создание", "Dog.Кнопка11: Клик", "Меню.Кнопка2: Клик"}, vyvod.ToString().Split({vbLf, vbCr}, StringSplitOptions.RemoveEmptyEntries))
    End Sub
End Class
