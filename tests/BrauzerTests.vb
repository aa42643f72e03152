''' <summary>
''' Drives the main window Dog and its browser Dog.Браузер1 against a small HTTP server that maps
''' /a, /b, /c and /slow to fixed HTML. ZapustitBrauzer hooks DocumentCompleted before a test's
''' steps run, so zavershennye grows by one for every finished page, including a failed load, whose
''' error text becomes the page. Zagruzheno waits on that count. Checks then read the titles
''' gathered in the journal list and the completed addresses. Each test instance disposes its server
''' through Dispose.
''' </summary>
Public Class BrauzerTests
    Inherits Programma
    Implements IDisposable

    Private ReadOnly server As New Server(New Dictionary(Of String, String) From {
        {"/a", "<html><head><title>Сторінка А</title></head><body>Привіт. <a href=""/b"">До Б</a> <a href=""c"" target=""_blank"">Нове вікно</a></body></html>"},
        {"/b", "<title>B</title>B"}, {"/c", "<title>C</title>C"}, {"/slow", "<title>Slow</title>"}})
    Private brauzer As runW
    Private ReadOnly zavershennye As New List(Of String)

    ''' <summary>Starts the program, noting each address the browser completes.</summary>
    Private Sub ZapustitBrauzer(shagi As Action)
        Zapustit(Sub()
                     brauzer = Obj("Dog.Браузер1")
                     ' e.Url is the Uri Pokazat parsed from the loaded address. It is Nothing only
                     ' when that address is not absolute, and is then recorded as "". A failed
                     ' load still reports its address.
                     AddHandler brauzer.DocumentCompleted, Sub(s, e) zavershennye.Add(If(e.Url Is Nothing, "", e.Url.ToString()))
                     shagi()
                 End Sub)
    End Sub

    ''' <summary>
    ''' Waits for a total count since the start, not for that many more pages; callers wanting one
    ''' more page pass zavershennye.Count + 1.
    ''' </summary>
    Private Sub Zagruzheno(skolko As Integer)
        Zhdat(Function() zavershennye.Count >= skolko)
    End Sub

    ''' <summary>
    ''' Joins the journal items with commas; an empty journal gives "".
    ''' </summary>
    Private Shared Function Zhurnal() As String
        Dim spisok As ListBox = Obj("Журнал.Большой список1")
        Return String.Join(",", spisok.Items.Cast(Of String))
    End Function

    <Fact>
    Sub TypedAddressLoadsThePageIntoTheJournalWithTheLoadingPictures()
        ZapustitBrauzer(Sub()
                     Dim pokaZagruzhaetsya As String = Nothing
                     ' FileDownload fires after the page data arrives and before it is shown. This
                     ' records both loading pictures as Да/Нет while loading is still in progress.
                     AddHandler brauzer.FileDownload, Sub() pokaZagruzhaetsya = Obj("Dog.Рисунок5").Props.Enabled & Obj("Dog.Рисунок2").Props.Visible
                     Obj("Dog.Текст1").Text = server.Adres & "a"
                     Obj("Dog.Кнопка6").PerformClick()
                     Zagruzheno(1)
                     Assert.Equal("Сторінка А", Zhurnal())
                     Assert.Equal("ДаДа", pokaZagruzhaetsya)
                     Assert.Equal("НетНет", Obj("Dog.Рисунок5").Props.Enabled & Obj("Dog.Рисунок2").Props.Visible)
                 End Sub)
    End Sub

    <Fact>
    Sub BackForwardRefreshAndHome()
        ' GoHome reads DOG_HOME only when it is clicked, so setting it before the start sends
        ' Кнопка5 to /c.
        Environment.SetEnvironmentVariable("DOG_HOME", server.Adres & "c")
        ZapustitBrauzer(Sub()
                     brauzer.Props.Url = server.Adres & "a"
                     Zagruzheno(1)
                     brauzer.Props.Url = server.Adres & "b"
                     Zagruzheno(2)
                     ' Back, Forward, Refresh, Home. With history [a, b] at b, the clicks load a,
                     ' b, b again and c, giving the six journal titles. /b is fetched three times:
                     ' once directly, once by Forward and once by Refresh.
                     For Each knopka In {"Кнопка1", "Кнопка2", "Кнопка3", "Кнопка5"}
                         Obj("Dog." & knopka).PerformClick()
                         Zagruzheno(zavershennye.Count + 1)
                     Next
                     Assert.Equal("Сторінка А,B,Сторінка А,B,B,C", Zhurnal())
                 End Sub)
        Assert.Equal(3, server.Zaprosy.Where(Function(p) p = "/b").Count)
    End Sub

    <Fact>
    Sub StopCancelsTheLoad()
        ZapustitBrauzer(Sub()
                     Obj("Dog.Текст1").Text = server.Adres & "slow"
                     Obj("Dog.Кнопка6").PerformClick()
                     ' Stop is pressed only after the server has seen the request, so it cancels a
                     ' running download. Zavershena ignores a cancelled result, so nothing may
                     ' complete within the four seconds.
                     Zhdat(Function() server.Zaprosy.Contains("/slow"))
                     Obj("Dog.Кнопка4").PerformClick()
                     Dim do_ = Date.Now.AddSeconds(4)
                     Zhdat(Function() Date.Now > do_)
                     Assert.Empty(zavershennye)
                     Assert.Equal("", Zhurnal())
                 End Sub)
    End Sub

    <Fact>
    Sub StatusLineAndNewWindowLinkOpensInTheSameBrowser()
        ZapustitBrauzer(Sub()
                     brauzer.Props.Url = server.Adres & "a"
                     Zagruzheno(1)
                     ' The label text comes from the anchor text. Hovering sets StatusText to the
                     ' resolved absolute address, which Надпись3 is expected to show.
                     Dim ssylka = brauzer.Controls.OfType(Of LinkLabel).Single(Function(l) l.Text = "Нове вікно")
                     Podnyat(ssylka, "OnMouseEnter")
                     Assert.Equal(server.Adres & "c", Obj("Dog.Надпись3").Text)
                     Podnyat(ssylka, "OnMouseLeave")
                     Dim otmeneno As Boolean
                     ' Records Cancel as it stands when this handler runs. With Cancel True,
                     ' Perehod skips its own Navigate, so the /c completion at index 1 must come
                     ' from the program's handler opening the link in the same browser.
                     AddHandler brauzer.NewWindow, Sub(s, e) otmeneno = e.Cancel
                     Podnyat(ssylka, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(ssylka.Links(0)))
                     Zagruzheno(2)
                     Assert.True(otmeneno)
                     Assert.Equal(server.Adres & "c", zavershennye(1))
                 End Sub)
    End Sub

    <Fact>
    Sub VkButtonsOpenTheirAddressesAndFailedLoadsComplete()
        ZapustitBrauzer(Sub()
                     ' Opens the Ми вконтакте window. Its three buttons load fixed addresses, and
                     ' each one must still complete even when the load fails.
                     Obj("Dog.Кнопка8").PerformClick()
                     For i = 1 To 3
                         Obj("Ми вконтакте.Кнопка" & i).PerformClick()
                         Zagruzheno(i)
                     Next
                     ' Failed pages have an empty title and must add no journal entry.
                     Assert.Equal("", Zhurnal())
                 End Sub)
        Assert.Equal({"http://social.example/id100000001", "http://social.example/group-one", "http://social.example/group-two"}, zavershennye)
    End Sub

    <Fact>
    Sub ChosenBookmarkOpens()
        ZapustitBrauzer(Sub()
                     Obj("Dog.Текст2").Text = server.Adres & "b"
                     ' The Надпись5 label ("Додати") adds the address from Текст2 as a bookmark.
                     ' Selecting that bookmark in Список1 is expected to load it.
                     Podnyat(Obj("Dog.Надпись5"), "OnClick")
                     Obj("Dog.Список1").SelectedIndex = 0
                     Zagruzheno(1)
                     Assert.Equal("B", Zhurnal())
                 End Sub)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        server.Dispose()
    End Sub
End Class
