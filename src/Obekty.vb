Imports System.Drawing.Imaging
Imports System.IO
Imports System.Text

Namespace peremens

    ' The objects of the windows. Each carries its unique name (MyObj) and its properties (Props).

    Public Class runF : Inherits Form
        Public MyObj As String, Props As New Props(Me)
        Private zakryvaetsya As Boolean

        ''' <summary>Mono's Application.Exit, called from a FormClosing handler, raises FormClosing of
        ''' the window that is closing again, without end; as on .NET, it is raised there once.</summary>
        Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
            If zakryvaetsya Then Return
            zakryvaetsya = True
            Try
                MyBase.OnFormClosing(e)
            Finally
                zakryvaetsya = False
            End Try
        End Sub
    End Class

    Public Class runB : Inherits Button
        Public MyObj As String, Props As New Props(Me)
    End Class

    Public Class runLb : Inherits Label
        Public MyObj As String, Props As New Props(Me)
    End Class

    Public Class runPb : Inherits PictureBox
        Public MyObj As String, Props As New Props(Me)
    End Class

    Public Class runP : Inherits Panel
        Public MyObj As String, Props As New Props(Me)
    End Class

    Public Class runT : Inherits TextBox
        Public MyObj As String, Props As New Props(Me)
    End Class

    Public Class runC : Inherits ComboBox
        Public MyObj As String, Props As New Props(Me)
    End Class

    Public Class runL : Inherits ListBox
        Public MyObj As String, Props As New Props(Me)
    End Class

    Public Class runRB : Inherits RadioButton
        Public MyObj As String, Props As New Props(Me)
    End Class

    Public Class runTm : Inherits Timer
        Public MyObj As String, Props As New Props(Me)
    End Class

    Public Class runW : Inherits WebBrowser
        Public MyObj As String, Props As New Props(Me)
        ''' <summary>The last link address the status text showed.</summary>
        Public lastLink As String
    End Class

    Public Class runCD : Inherits ColorDialog
        Public MyObj As String, Props As New Props(Me)
    End Class

    ''' <summary>A save-file dialog object: declared by the program, used by no event.</summary>
    Public Class runSD
        Public MyObj As String, Props As New Props(Me)
    End Class

    ''' <summary>Memory: keeps a value in its Tag, shows nothing.</summary>
    Public Class runM
        Public MyObj As String, Props As New Props(Me), Tag As Object
    End Class

    ''' <summary>A helper object of the window "_Полезные объекты".</summary>
    Public Class PoleznieObj
        Public MyObj As String, Props As New Props(Me)
    End Class

    ''' <summary>
    ''' The properties of one object as the event code reads and writes them, "Да" and "Нет" for yes
    ''' and no. Each member works on the object the Props belong to.
    ''' </summary>
    Public Class Props
        Private ReadOnly o As Object
        Public MainForm As String = "Нет"
        Public ForbidClose As String = "Нет"
        Public IntervalCount As Integer
        Public Wascancel As String = "Нет"
        ''' <summary>The characters a text box takes; empty takes all.</summary>
        Public Allowchars As String = ""

        Public Sub New(obj As Object)
            o = obj
        End Sub

#Region "Controls"
        Public Property Text As String
            Get
                Return o.Text
            End Get
            Set(value As String)
                o.Text = value
            End Set
        End Property

        Public Property Backcolor As Color
            Get
                Return o.BackColor
            End Get
            Set(value As Color)
                o.BackColor = value
            End Set
        End Property

        Public Property Enabled As String
            Get
                Return DaNet(o.Enabled)
            End Get
            Set(value As String)
                o.Enabled = DaOrNet(value)
            End Set
        End Property

        Public Property Visible As String
            Get
                Return DaNet(o.Visible)
            End Get
            Set(value As String)
                o.Visible = DaOrNet(value)
            End Set
        End Property

        Public Property Image As Image
            Get
                Return o.Image
            End Get
            Set(value As Image)
                o.Image = value
            End Set
        End Property

        Public Property Backgroundimage As Image
            Get
                Return o.BackgroundImage
            End Get
            Set(value As Image)
                o.BackgroundImage = value
            End Set
        End Property

        Public Property Tag As Object
            Get
                Return o.Tag
            End Get
            Set(value As Object)
                o.Tag = value
            End Set
        End Property

        Public Sub Show()
            o.Show()
        End Sub

        ''' <summary>Stops a timer or a browser's load.</summary>
        Public Sub [Stop]()
            o.Stop()
        End Sub
#End Region

#Region "Lists"
        Public Sub Itemsadd(zapis As Object)
            o.Items.Add(zapis)
        End Sub

        Public Sub Itemsremove(zapis As Object)
            o.Items.Remove(zapis)
        End Sub

        Public ReadOnly Property Selecteditem As Object
            Get
                Return o.SelectedItem
            End Get
        End Property

        Public Sub Clear()
            o.Items.Clear()
        End Sub
#End Region

#Region "Browser"
        Public WriteOnly Property Url As String
            Set(value As String)
                o.Navigate(value)
            End Set
        End Property

        Public ReadOnly Property Documenttitle As String
            Get
                Return o.DocumentTitle
            End Get
        End Property

        Public ReadOnly Property Statustext As String
            Get
                Return o.StatusText
            End Get
        End Property

        Public Sub Goback()
            o.GoBack()
        End Sub

        Public Sub Goforward()
            o.GoForward()
        End Sub

        Public Sub Refreshpage(rezhim As String)
            o.Refresh(If(rezhim = "полностью", WebBrowserRefreshOption.Completely, WebBrowserRefreshOption.Normal))
        End Sub

        Public Sub Gohome()
            o.GoHome()
        End Sub
#End Region

#Region "Colour dialog"
        Public Sub Showdialog()
            Wascancel = DaNet(o.ShowDialog() = DialogResult.Cancel)
        End Sub

        Public ReadOnly Property Dialogcolor As Color
            Get
                Return o.Color
            End Get
        End Property
#End Region

#Region "Helpers of _Полезные объекты"
        ''' <summary>A picture of the whole screen ("Да", the only choice the program makes).</summary>
        Public Function Screenshot(vesEkran As String) As Image
            Dim oblast = Screen.PrimaryScreen.Bounds
            Dim kartinka As New Bitmap(oblast.Width, oblast.Height)
            Using g = Graphics.FromImage(kartinka)
                g.CopyFromScreen(oblast.Location, Point.Empty, oblast.Size)
            End Using
            Return kartinka
        End Function

        Public Sub Saveinfile(put As String, tekst As String, kodirovka As String)
            put = PolnyiPut(put)
            Directory.CreateDirectory(Path.GetDirectoryName(put))
            File.WriteAllText(put, tekst, If(kodirovka = "по умолчанию", Encoding.Default, Encoding.GetEncoding(kodirovka)))
        End Sub

        Public Sub Createdirectory(put As String)
            Directory.CreateDirectory(PolnyiPut(put))
        End Sub

        ''' <summary>Saves the picture in the format its file's extension names.</summary>
        Public Sub Savepicture(put As String, kartinka As Image)
            Dim format As ImageFormat
            Select Case LCase(Path.GetExtension(put))
                Case ".png" : format = ImageFormat.Png
                Case ".bmp" : format = ImageFormat.Bmp
                Case ".gif" : format = ImageFormat.Gif
                Case Else : format = ImageFormat.Jpeg
            End Select
            kartinka.Save(PolnyiPut(put), format)
        End Sub

        ''' <summary>A message with an OK button, the only buttons the program asks for.</summary>
        Public Sub Showmessage(tekst As String, knopki As String, znachok As String, zagolovok As String)
            MessageBox.Show(tekst, zagolovok, MessageBoxButtons.OK, If(znachok = "информационное", MessageBoxIcon.Information, MessageBoxIcon.None))
        End Sub

        ''' <summary>Opens the folder in the desktop's file manager: through xdg-open off Windows,
        ''' where Mono's Process.Start finds no program for a folder.</summary>
        Public Sub Opendirectory(put As String)
            put = PolnyiPut(put)
            If Environment.OSVersion.Platform = PlatformID.Unix Then Process.Start("xdg-open", """" & put & """") Else Process.Start(put)
        End Sub
#End Region
    End Class

End Namespace
