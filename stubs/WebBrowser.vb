' STAND-IN for the web browser engine. Mono's WebBrowser is inert off Windows: it navigates nowhere
' and raises no event. This class, in the root namespace and compiled only off Windows, is what
' runW's "Inherits WebBrowser" then takes. It fetches a page over HTTP with the framework's WebClient
' and shows its title, its text and its links; it runs no script and lays out nothing else.
Imports System.ComponentModel
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions

Public Class WebBrowser
    Inherits FlowLayoutPanel

    ''' <summary>The page's data has arrived; its title is known.</summary>
    Public Event FileDownload As EventHandler
    ''' <summary>The page is shown, also one whose load failed: its error text is then the page.</summary>
    Public Event DocumentCompleted As WebBrowserDocumentCompletedEventHandler
    Public Event StatusTextChanged As EventHandler
    Public Event NewWindow As CancelEventHandler

    Private ReadOnly istoriya As New List(Of String)
    Private nomer As Integer = -1
    Private klient As WebClient
    Private zagolovok As String = ""
    Private status As String = ""

    Public Sub New()
        FlowDirection = FlowDirection.TopDown
        WrapContents = False
        AutoScroll = True
    End Sub

    Public ReadOnly Property DocumentTitle As String
        Get
            Return zagolovok
        End Get
    End Property

    Public ReadOnly Property StatusText As String
        Get
            Return status
        End Get
    End Property

    ''' <summary>Goes to the address; one without a scheme gets http://, an empty one is about:blank.</summary>
    Public Sub Navigate(adres As String)
        If String.IsNullOrEmpty(adres) Then adres = "about:blank"
        If Not adres.Contains("://") AndAlso Not adres.StartsWith("about:") Then adres = "http://" & adres
        istoriya.RemoveRange(nomer + 1, istoriya.Count - nomer - 1)
        istoriya.Add(adres)
        nomer += 1
        Zagruzit()
    End Sub

    Public Function GoBack() As Boolean
        If nomer <= 0 Then Return False
        nomer -= 1
        Zagruzit()
        Return True
    End Function

    Public Function GoForward() As Boolean
        If nomer >= istoriya.Count - 1 Then Return False
        nomer += 1
        Zagruzit()
        Return True
    End Function

    ''' <summary>Fetches the page again; there is no cache, so every option reloads completely.</summary>
    Public Overloads Sub Refresh(rezhim As WebBrowserRefreshOption)
        If nomer >= 0 Then Zagruzit()
    End Sub

    Public Sub [Stop]()
        If klient IsNot Nothing Then klient.CancelAsync()
    End Sub

    ''' <summary>The home address is the setting DOG_HOME (an environment variable), else about:blank.</summary>
    Public Sub GoHome()
        Navigate(Environment.GetEnvironmentVariable("DOG_HOME"))
    End Sub

    Private Sub Zagruzit()
        [Stop]()
        Dim adres = istoriya(nomer)
        If adres = "about:blank" Then Prishla(adres, "") : Return
        Try
            klient = New WebClient With {.Encoding = Encoding.UTF8}
            AddHandler klient.DownloadStringCompleted, AddressOf Zavershena
            klient.DownloadStringAsync(New Uri(adres), adres)
        Catch ex As Exception
            Oshibka(adres, ex.Message)
        End Try
    End Sub

    Private Sub Zavershena(sender As Object, e As DownloadStringCompletedEventArgs)
        If sender IsNot klient OrElse e.Cancelled Then Return
        If e.Error IsNot Nothing Then Oshibka(e.UserState, e.Error.Message) Else Prishla(e.UserState, e.Result)
    End Sub

    Private Sub Prishla(adres As String, html As String)
        zagolovok = Tekst(Regex.Match(html, "<title[^>]*>(.*?)</title>", RegexOptions.Singleline Or RegexOptions.IgnoreCase).Groups(1).Value)
        RaiseEvent FileDownload(Me, EventArgs.Empty)
        Dim telo = Regex.Replace(html, "<(script|style|title)[^>]*>.*?</\1>", "", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
        Pokazat(adres, Tekst(telo), html)
    End Sub

    Private Sub Oshibka(adres As String, soobshenie As String)
        zagolovok = ""
        Pokazat(adres, soobshenie, "")
    End Sub

    ''' <summary>Shows the title, the text and a LinkLabel for each link of the page, then completes.</summary>
    Private Sub Pokazat(adres As String, soderzhanie As String, html As String)
        Do While Controls.Count > 0
            Controls(0).Dispose()
        Loop
        Controls.Add(New Label With {.Text = zagolovok, .AutoSize = True, .UseMnemonic = False, .Font = New Font(Font, FontStyle.Bold)})
        Controls.Add(New Label With {.Text = soderzhanie, .AutoSize = True, .UseMnemonic = False, .MaximumSize = New Size(Math.Max(Width - 30, 100), 0)})
        Dim baza As Uri = Nothing, cel As Uri = Nothing
        Uri.TryCreate(adres, UriKind.Absolute, baza)
        For Each ssylka As Match In Regex.Matches(html, "<a\s([^>]*)>(.*?)</a>", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
            Dim href = Regex.Match(ssylka.Groups(1).Value, "href\s*=\s*[""']?([^""'\s>]+)", RegexOptions.IgnoreCase).Groups(1).Value
            If baza Is Nothing OrElse Not Uri.TryCreate(baza, WebUtility.HtmlDecode(href), cel) Then Continue For
            Dim kuda = cel.AbsoluteUri
            Dim novoeOkno = Regex.IsMatch(ssylka.Groups(1).Value, "target\s*=\s*[""']?_blank", RegexOptions.IgnoreCase)
            Dim metka As New LinkLabel With {.Text = Tekst(ssylka.Groups(2).Value), .AutoSize = True}
            If metka.Text = "" Then metka.Text = kuda
            AddHandler metka.MouseEnter, Sub() NovyiStatus(kuda)
            AddHandler metka.MouseLeave, Sub() NovyiStatus("")
            AddHandler metka.LinkClicked, Sub() Perehod(kuda, novoeOkno)
            Controls.Add(metka)
        Next
        RaiseEvent DocumentCompleted(Me, New WebBrowserDocumentCompletedEventArgs(baza))
    End Sub

    Private Sub Perehod(kuda As String, novoeOkno As Boolean)
        If novoeOkno Then
            Dim e As New CancelEventArgs
            RaiseEvent NewWindow(Me, e)
            If e.Cancel Then Return
        End If
        Navigate(kuda)
    End Sub

    Private Sub NovyiStatus(adres As String)
        status = adres
        RaiseEvent StatusTextChanged(Me, EventArgs.Empty)
    End Sub

    ''' <summary>The text of an HTML piece: tags dropped, entities decoded, spaces collapsed.</summary>
    Private Shared Function Tekst(html As String) As String
        Return Regex.Replace(WebUtility.HtmlDecode(Regex.Replace(html, "<[^>]*>", " ")), "\s+", " ").Trim()
    End Function
End Class
