Imports System.Text.RegularExpressions
Imports System.Threading

''' <summary>
''' Drives another program's windows on the X display with xdotool and xwininfo. Octopus.Tests uses
''' this file too.
''' </summary>
Friend Module Ventanas

    Friend Function X(ByVal programa As String, ByVal argumentos As String) As String
        Dim info As New ProcessStartInfo(programa, argumentos)
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        info.RedirectStandardError = True
        Using p As Process = Process.Start(info)
            Dim salida As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return salida
        End Using
    End Function

    ''' <summary>The id of the window of that exact name, waiting up to the time for it; "" if none.</summary>
    Friend Function Ventana(ByVal nombre As String, Optional ByVal segundos As Integer = 20) As String
        Dim limite As Date = Now.AddSeconds(segundos)
        Do
            Dim ids As String = X("xdotool", "search --name ""^" & Regex.Escape(nombre) & "$""").Trim()
            If ids <> "" Then
                Thread.Sleep(500)
                Return ids.Split(ControlChars.Lf)(0).Trim()
            End If
            Thread.Sleep(250)
        Loop While Now < limite
        Return ""
    End Function

    Friend Function Existe(ByVal nombre As String) As Boolean
        Return Ventana(nombre, 1) <> ""
    End Function

    ''' <summary>Clicks a window at a point right of its left edge (dx) and at its middle.</summary>
    Friend Sub Clic(ByVal id As String, Optional ByVal dx As Integer = 5)
        Dim info As String = X("xwininfo", "-id " & id)
        Dim x0 As Integer = CInt(Regex.Match(info, "Absolute upper-left X:\s+(-?\d+)").Groups(1).Value)
        Dim y0 As Integer = CInt(Regex.Match(info, "Absolute upper-left Y:\s+(-?\d+)").Groups(1).Value)
        Dim alto As Integer = CInt(Regex.Match(info, "Height:\s+(\d+)").Groups(1).Value)
        X("xdotool", "mousemove " & (x0 + dx) & " " & (y0 + alto \ 2) & " click 1")
        Thread.Sleep(300)
    End Sub

    ''' <summary>Keys to the focused window (xdotool key names, e.g. Tab Return Escape ctrl+c).</summary>
    Friend Sub Teclas(ByVal teclas As String)
        X("xdotool", "key --delay 60 " & teclas)
        Thread.Sleep(400)
    End Sub

    Friend Sub Escribir(ByVal texto As String)
        X("xdotool", "type --delay 50 """ & texto & """")
        Thread.Sleep(200)
    End Sub

    ''' <summary>The text of a message box of that caption (Ctrl+C copies it), which is then closed.</summary>
    Friend Function Mensaje(ByVal titulo As String) As String
        Dim id As String = Ventana(titulo)
        If id = "" Then Return Nothing
        X("xdotool", "windowfocus --sync " & id)
        Teclas("ctrl+c")
        Dim texto As String = Clipboard.GetText()
        Teclas("Escape")
        Thread.Sleep(500)
        Return texto
    End Function

    ''' <summary>The text of the text box at the right of the label window of that name.</summary>
    Friend Function TextoJunto(ByVal etiqueta As String) As String
        Dim id As String = Ventana(etiqueta)
        Dim ancho As Integer = CInt(Regex.Match(X("xwininfo", "-id " & id), "Width:\s+(\d+)").Groups(1).Value)
        Clic(id, ancho + 40)
        Teclas("Home shift+End ctrl+c")
        Return Clipboard.GetText()
    End Function
End Module
