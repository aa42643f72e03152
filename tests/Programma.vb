Imports System.Net
Imports System.Threading

' The program started as its start runs it, once a test; the test's steps run on the program's
' thread once Dog is shown, as the user's clicks do, and the program ends when Dog closes.
<Collection("Dog")>
Public MustInherit Class Programma
    ''' <summary>Every start runs on one thread in turn: Mono's WinForms hands asynchronous results
    ''' to the thread that first ran a window loop.</summary>
    Private Shared ReadOnly zapuski As New Concurrent.BlockingCollection(Of Action)
    Private Shared ReadOnly potok As New Thread(Sub()
                                                    For Each zapusk In zapuski.GetConsumingEnumerable()
                                                        zapusk()
                                                        ' takes the quit that the program's last Application.Exit leaves
                                                        Application.DoEvents()
                                                    Next
                                                End Sub) With {.IsBackground = True}
    Protected dog As runF

    Shared Sub New()
        potok.Start()
    End Sub

    ''' <summary>Starts the program, runs the steps once Dog is shown, closes Dog unless the steps
    ''' did, and waits until the program has ended.</summary>
    Protected Sub Zapustit(shagi As Action)
        Dim oshibka As Exception = Nothing
        Dim zakonchena As New ManualResetEvent(False)
        zapuski.Add(Sub()
                        proj = New RunProj
                        Dim priProstoe As EventHandler = Nothing
                        priProstoe = Sub()
                                         RemoveHandler Application.Idle, priProstoe
                                         dog = Obj("Dog.Dog")
                                         Try
                                             shagi()
                                         Catch ex As Exception
                                             oshibka = ex
                                         End Try
                                         If Not dog.IsDisposed Then dog.Close()
                                     End Sub
                        AddHandler Application.Idle, priProstoe
                        GetType(RunProj).Assembly.EntryPoint.Invoke(Nothing, Nothing)
                        zakonchena.Set()
                    End Sub)
        Assert.True(zakonchena.WaitOne(60000), "the program did not end")
        If oshibka IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(oshibka).Throw()
    End Sub

    Protected Shared Function Obj(imya As String) As Object
        Return RunProj.GetObjFromUniqName(imya)
    End Function

    ''' <summary>Raises a control's event as the user does, through its protected On… method.</summary>
    Protected Shared Sub Podnyat(obj As Object, metod As String, Optional arg As EventArgs = Nothing)
        arg = If(arg, EventArgs.Empty)
        obj.GetType().GetMethod(metod, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, {arg.GetType()}, Nothing).Invoke(obj, {arg})
    End Sub

    ''' <summary>Lets the program work until the condition holds.</summary>
    Protected Shared Sub Zhdat(uslovie As Func(Of Boolean))
        Dim do_ = Date.Now.AddSeconds(15)
        Do Until uslovie()
            If Date.Now > do_ Then Throw New TimeoutException()
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>Answers the next dialog the program shows over its windows.</summary>
    Protected Shared Sub Otvetit(otvet As DialogResult)
        Dim chasy As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler chasy.Tick, Sub()
                                   Dim dialog = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) TypeOf f IsNot runF AndAlso f.Visible)
                                   If dialog IsNot Nothing Then chasy.Stop() : dialog.DialogResult = otvet
                               End Sub
        chasy.Start()
    End Sub
End Class

<CollectionDefinition("Dog", DisableParallelization:=True)>
Public Class DogCollection
End Class

''' <summary>Serves pages from 127.0.0.1: path → HTML.</summary>
Public Class Server
    Implements IDisposable
    Private ReadOnly slushatel As New HttpListener
    Public ReadOnly Adres As String
    Public ReadOnly Zaprosy As New List(Of String)

    Public Sub New(stranicy As Dictionary(Of String, String))
        Dim svobodnyi As New Sockets.TcpListener(IPAddress.Loopback, 0)
        svobodnyi.Start()
        Adres = "http://127.0.0.1:" & CType(svobodnyi.LocalEndpoint, IPEndPoint).Port & "/"
        svobodnyi.Stop()
        slushatel.Prefixes.Add(Adres)
        slushatel.Start()
        Dim t As New Thread(Sub()
                                Try
                                    Do
                                        Dim kontekst = slushatel.GetContext()
                                        ThreadPool.QueueUserWorkItem(Sub() Otvetit(kontekst, stranicy))
                                    Loop
                                Catch ex As HttpListenerException
                                End Try
                            End Sub) With {.IsBackground = True}
        t.Start()
    End Sub

    ''' <summary>Answers with the page; a path beginning "/slow" answers after three seconds.</summary>
    Private Sub Otvetit(kontekst As HttpListenerContext, stranicy As Dictionary(Of String, String))
        Dim put = kontekst.Request.Url.AbsolutePath
        SyncLock Zaprosy : Zaprosy.Add(put) : End SyncLock
        If put.StartsWith("/slow") Then Thread.Sleep(3000)
        Dim html As String = Nothing
        If Not stranicy.TryGetValue(put, html) Then kontekst.Response.StatusCode = 404 : html = ""
        Dim bajty = Text.Encoding.UTF8.GetBytes(html)
        kontekst.Response.OutputStream.Write(bajty, 0, bajty.Length)
        kontekst.Response.Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        slushatel.Close()
    End Sub
End Class
