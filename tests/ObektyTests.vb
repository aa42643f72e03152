Imports System.Drawing.Imaging
Imports System.IO

Public Class ObektyTests
    Inherits Programma

    <Fact>
    Sub BookmarksAddSavingTheNewOneAndRemoveTheSelected()
        ' Bookmarks are saved in the Рисунки folder beside the program. The folder is removed
        ' first so the saved file starts fresh.
        Dim papka = Path.Combine(Application.StartupPath, "Рисунки")
        If Directory.Exists(papka) Then Directory.Delete(papka, True)
        Zapustit(Sub()
                     Dim spisok As ComboBox = Obj("Dog.Список1")
                     For Each zakladka In {"about:blank#1", "about:blank#2"}
                         Obj("Dog.Текст2").Text = zakladka
                         Podnyat(Obj("Dog.Надпись5"), "OnClick")
                     Next
                     ' After adding #1 and then #2, both 1.txt and Память1.Tag must hold the newer
                     ' bookmark.
                     Assert.Equal("about:blank#2", File.ReadAllText(Path.Combine(papka, "1.txt")))
                     Assert.Equal("about:blank#2", Obj("Dog.Память1").Props.Tag)
                     ' With nothing selected, the Надпись6 label ("Видалити") is expected to
                     ' remove nothing, so both bookmarks remain.
                     Podnyat(Obj("Dog.Надпись6"), "OnClick")
                     Assert.Equal(2, spisok.Items.Count)
                     spisok.SelectedIndex = 0
                     Podnyat(Obj("Dog.Надпись6"), "OnClick")
                     ' After selecting index 0 (#1), deleting leaves only #2.
                     Assert.Equal({"about:blank#2"}, spisok.Items.Cast(Of String))
                 End Sub)
    End Sub

    <Fact>
    Sub JournalDeletesTheSelectedEntryAndClears()
        Zapustit(Sub()
                     Dim spisok As ListBox = Obj("Журнал.Большой список1")
                     Obj("Dog.Кнопка12").PerformClick()
                     spisok.Items.AddRange({"a", "b", "c"})
                     ' The first delete runs with no selection and must leave all three items.
                     ' Once index 1 ("b") is selected, the delete removes only that item.
                     Obj("Журнал.Кнопка1").PerformClick()
                     spisok.SelectedIndex = 1
                     Obj("Журнал.Кнопка1").PerformClick()
                     Assert.Equal({"a", "c"}, spisok.Items.Cast(Of String))
                     Obj("Журнал.Кнопка2").PerformClick()
                     Assert.Empty(spisok.Items)
                 End Sub)
    End Sub

    <Fact>
    Sub MenuColourGoesToTheSevenObjectsUnlessCancelled()
        Zapustit(Sub()
                     Dim oknoCveta As ColorDialog = Obj("Меню.Окно цвета1")
                     Obj("Dog.Кнопка11").PerformClick()
                     ' The first round picks red and answers OK; the second picks blue and answers
                     ' Cancel. The seven objects must still be red after both rounds, so a
                     ' cancelled choice changes nothing.
                     For Each otvet In {DialogResult.OK, DialogResult.Cancel}
                         oknoCveta.Color = If(otvet = DialogResult.OK, Color.Red, Color.Blue)
                         Otvetit(otvet)
                         Obj("Меню.Кнопка1").PerformClick()
                         For Each imya In {"Надпись6", "Надпись5", "Панель 1", "Надпись1", "Рисунок3", "Надпись2", "Надпись4"}
                             Assert.Equal(Color.Red.ToArgb(), Obj("Dog." & imya).BackColor.ToArgb())
                         Next
                     Next
                     ' The status label Надпись3 is expected to keep its own colour.
                     Assert.NotEqual(Color.Red.ToArgb(), Obj("Dog.Надпись3").BackColor.ToArgb())
                 End Sub)
    End Sub

    <Fact>
    Sub MenuOptionsPutTheirPictureOnTheLoadingPicture()
        Zapustit(Sub()
                     Obj("Dog.Кнопка11").PerformClick()
                     ' Pairs are {option, picture}. They follow Zapusk's order, where Рисунок1 is
                     ' followed by Точка2 and Рисунок2 by Точка1. Assert.Same demands the very
                     ' same Image object, not an equal copy.
                     For Each para In {({1, 2}), ({2, 1}), ({3, 3}), ({4, 4}), ({5, 5}), ({6, 6})}
                         Obj("Меню.Точка" & para(0)).Checked = True
                         Assert.Same(Obj("Меню.Рисунок" & para(1)).Image, Obj("Dog.Рисунок5").Image)
                     Next
                 End Sub)
    End Sub

    <Fact>
    Sub PhotoTakesTheScreenShowsItStopsOnCloseAndSaves()
        Dim papka = Path.GetFullPath("D:" & Path.DirectorySeparatorChar & "Фотографії з браузера Dog")
        Zapustit(Sub()
                     Dim foto As runF = Obj("Фото.Фото")
                     Dim sekundomer As runTm = Obj("Dog.Секундомер1")
                     Obj("Dog.Кнопка9").PerformClick()
                     ' The screenshot is the background image, sized to the primary screen.
                     Assert.Equal(Screen.PrimaryScreen.Bounds.Size, Obj("Фото.Рисунок1").BackgroundImage.Size)
                     Zhdat(Function() foto.Visible)
                     ' Секундомер1 ticks every 1000 ms and must have counted at least one interval
                     ' while Фото is shown.
                     Assert.True(sekundomer.Props.IntervalCount >= 1)
                     foto.Close()
                     ' Closing Фото is expected to stop the stopwatch and only hide the window.
                     Assert.False(sekundomer.Enabled)
                     Assert.False(foto.Visible)
                     Obj("Dog.Кнопка9").PerformClick()
                     Zhdat(Function() foto.Visible)
                     Otvetit(DialogResult.OK)
                     Obj("Фото.Кнопка1").PerformClick()
                 End Sub)
        ' The format is checked through the image's RawFormat GUID, not through the file name.
        Using kartinka = Image.FromFile(Path.Combine(papka, "фото.jpg"))
            Assert.Equal(ImageFormat.Jpeg.Guid, kartinka.RawFormat.Guid)
        End Using
        Directory.Delete(Path.GetDirectoryName(papka), True)
    End Sub
End Class
