Imports System.ComponentModel
Imports System.IO

Namespace peremens

    ''' <summary>
    ''' The running program: the objects of every window under their unique names ("Dog.Кнопка1").
    ''' </summary>
    Public Class RunProj
        ''' <summary>True while the start builds the windows: every handler then returns at once.</summary>
        Public Shared isINITIALIZATED As Boolean
        Public Shared ReadOnly Obekty As New Dictionary(Of String, Object)
        ''' <summary>Set when the program ends, so that no window cancels its closing.</summary>
        Public isCLOSING As Boolean

        Public Shared Function GetObjFromUniqName(imya As String) As Object
            Return Obekty(imya)
        End Function
    End Class

    ''' <summary>
    ''' Opened by a handler before its actions; Zavershit, after them, reports the event on standard
    ''' output: the object's unique name and the event name.
    ''' </summary>
    Public Class PropertysSobyt
        Private ReadOnly soobshenie As String

        Public Sub New(obj As String, e As EventArgs, dop As Object, sobytie As String)
            soobshenie = obj & ": " & sobytie
        End Sub

        Public Sub Zavershit()
            Console.WriteLine(soobshenie)
        End Sub
    End Class

    Public Module Funkcii
        Public proj As New RunProj

        ''' <summary>A program string in the program's language, which is the one the code is written in.</summary>
        Public Function trans(tekst As String, a As Boolean, b As Boolean, c As Boolean, d As Boolean) As String
            Return tekst
        End Function

        Public Function DaOrNet(znachenie As String) As Boolean
            Return UCase(znachenie) = UCase("Да")
        End Function

        Public Function DaNet(znachenie As Boolean) As String
            Return If(znachenie, "Да", "Нет")
        End Function

        Public Function returnBoolean(uslovie As Object) As Boolean
            Return CBool(uslovie)
        End Function

        ''' <summary>True when the text box refuses the typed character: it is not among the box's
        ''' Allowchars (empty allows all) and is no control key such as Backspace.</summary>
        Public Function TextBoxAllow(sender As Object, e As KeyPressEventArgs) As Boolean
            Dim dopustimye As String = sender.Props.Allowchars
            Return dopustimye <> "" AndAlso Not Char.IsControl(e.KeyChar) AndAlso Not dopustimye.Contains(e.KeyChar)
        End Function

        ''' <summary>A page asked for a new window; there is none, so the last link the status text
        ''' showed opens in the same browser.</summary>
        Public Sub WebBrowser_NewWindowNado(sender As Object, e As CancelEventArgs)
            e.Cancel = True
            sender.Navigate(sender.lastLink)
        End Sub

        ''' <summary>A Windows-style path of the program: a leading "\" is the program's folder, "\"
        ''' separates folders.</summary>
        Public Function PolnyiPut(put As String) As String
            If put.StartsWith("\") Then put = Application.StartupPath & put
            Return Path.GetFullPath(put.Replace("\"c, Path.DirectorySeparatorChar))
        End Function
    End Module

End Namespace
