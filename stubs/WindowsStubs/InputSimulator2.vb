' Stand-in for the WindowsInput input simulator (InputSimulator2, VirtualKeyCode), which injects
' keystrokes with the Windows SendInput call. Here the keystrokes go to the X server through the XTEST
' extension (libXtst), so they reach the window that has the focus, as SendInput does. Virtual key
' codes are those of Windows (the values of System.Windows.Forms.Keys).
Imports System.Runtime.InteropServices

Namespace WindowsInput

    Public Enum VirtualKeyCode As UShort
        SHIFT = &H10
        CONTROL = &H11
        MENU = &H12
        DOWN = &H28
        VK_C = &H43
        LWIN = &H5B
        RCONTROL = &HA3
    End Enum

    Public Class InputSimulator2

        <DllImport("libX11.so.6")> Private Shared Function XOpenDisplay(ByVal nombre As IntPtr) As IntPtr
        End Function
        <DllImport("libX11.so.6")> Private Shared Function XKeysymToKeycode(ByVal display As IntPtr, ByVal keysym As IntPtr) As Byte
        End Function
        <DllImport("libX11.so.6")> Private Shared Function XKeycodeToKeysym(ByVal display As IntPtr, ByVal keycode As Byte, ByVal indice As Integer) As IntPtr
        End Function
        <DllImport("libX11.so.6")> Private Shared Function XQueryKeymap(ByVal display As IntPtr, ByVal teclas As Byte()) As Integer
        End Function
        <DllImport("libX11.so.6")> Private Shared Function XFlush(ByVal display As IntPtr) As Integer
        End Function
        <DllImport("libXtst.so.6")> Private Shared Function XTestFakeKeyEvent(ByVal display As IntPtr, ByVal keycode As UInteger, ByVal pulsada As Boolean, ByVal retardo As UIntPtr) As Integer
        End Function

        Private Shared ReadOnly bloqueo As New Object
        Private Shared m_Display As IntPtr = IntPtr.Zero

        Private Shared Function Display() As IntPtr
            If m_Display = IntPtr.Zero Then
                m_Display = XOpenDisplay(IntPtr.Zero)
                If m_Display = IntPtr.Zero Then Throw New InvalidOperationException("No X display to send keystrokes to.")
            End If
            Return m_Display
        End Function

        ''' <summary>X keysym of a Windows virtual key code, 0 when there is none.</summary>
        Private Shared Function KeySym(ByVal vk As Integer) As Integer
            Select Case vk
                Case Keys.A To Keys.Z : Return &H61 + vk - Keys.A
                Case Keys.D0 To Keys.D9 : Return &H30 + vk - Keys.D0
                Case Keys.F1 To Keys.F24 : Return &HFFBE + vk - Keys.F1
                Case Keys.NumPad0 To Keys.NumPad9 : Return &HFFB0 + vk - Keys.NumPad0
                Case Keys.Multiply To Keys.Divide : Return &HFFAA + vk - Keys.Multiply
                Case Keys.Back : Return &HFF08
                Case Keys.Tab : Return &HFF09
                Case Keys.Clear : Return &HFF0B
                Case Keys.Return : Return &HFF0D
                Case Keys.ShiftKey, Keys.LShiftKey : Return &HFFE1
                Case Keys.RShiftKey : Return &HFFE2
                Case Keys.ControlKey, Keys.LControlKey : Return &HFFE3
                Case Keys.RControlKey : Return &HFFE4
                Case Keys.Menu, Keys.LMenu : Return &HFFE9
                Case Keys.RMenu : Return &HFFEA
                Case Keys.LWin : Return &HFFEB
                Case Keys.RWin : Return &HFFEC
                Case Keys.Apps : Return &HFF67
                Case Keys.Pause : Return &HFF13
                Case Keys.Capital : Return &HFFE5
                Case Keys.Escape : Return &HFF1B
                Case Keys.Space : Return &H20
                Case Keys.PageUp : Return &HFF55
                Case Keys.PageDown : Return &HFF56
                Case Keys.End : Return &HFF57
                Case Keys.Home : Return &HFF50
                Case Keys.Left : Return &HFF51
                Case Keys.Up : Return &HFF52
                Case Keys.Right : Return &HFF53
                Case Keys.Down : Return &HFF54
                Case Keys.PrintScreen, Keys.Print : Return &HFF61
                Case Keys.Insert : Return &HFF63
                Case Keys.Delete : Return &HFFFF
                Case Keys.Help : Return &HFF6A
                Case Keys.NumLock : Return &HFF7F
                Case Keys.Scroll : Return &HFF14
                Case Keys.OemSemicolon : Return AscW(";"c)
                Case Keys.Oemplus : Return AscW("="c)
                Case Keys.Oemcomma : Return AscW(","c)
                Case Keys.OemMinus : Return AscW("-"c)
                Case Keys.OemPeriod : Return AscW("."c)
                Case Keys.OemQuestion : Return AscW("/"c)
                Case Keys.Oemtilde : Return AscW("`"c)
                Case Keys.OemOpenBrackets : Return AscW("["c)
                Case Keys.OemPipe, Keys.OemBackslash : Return AscW("\"c)
                Case Keys.OemCloseBrackets : Return AscW("]"c)
                Case Keys.OemQuotes : Return AscW("'"c)
                Case Keys.VolumeMute : Return &H1008FF12
                Case Keys.VolumeDown : Return &H1008FF11
                Case Keys.VolumeUp : Return &H1008FF13
                Case Keys.MediaPlayPause : Return &H1008FF14
                Case Keys.MediaStop : Return &H1008FF15
                Case Keys.MediaPreviousTrack : Return &H1008FF16
                Case Keys.MediaNextTrack : Return &H1008FF17
                Case Else : Return 0
            End Select
        End Function

        Private Shared Function KeyCode(ByVal keysym As Integer) As Byte
            If keysym = 0 Then Return 0
            Return XKeysymToKeycode(Display(), New IntPtr(keysym))
        End Function

        Private Shared Sub Enviar(ByVal keycode As Byte, ByVal pulsada As Boolean)
            If keycode = 0 Then Return
            XTestFakeKeyEvent(Display(), keycode, pulsada, UIntPtr.Zero)
            XFlush(Display())
        End Sub

        Public Shared Sub SimulateKeyDown(ByVal keyCode As VirtualKeyCode)
            SyncLock bloqueo
                Enviar(InputSimulator2.KeyCode(KeySym(keyCode)), True)
            End SyncLock
        End Sub

        Public Shared Sub SimulateKeyUp(ByVal keyCode As VirtualKeyCode)
            SyncLock bloqueo
                Enviar(InputSimulator2.KeyCode(KeySym(keyCode)), False)
            End SyncLock
        End Sub

        Public Shared Sub SimulateKeyPress(ByVal keyCode As VirtualKeyCode)
            SimulateKeyDown(keyCode)
            SimulateKeyUp(keyCode)
        End Sub

        Public Shared Function IsKeyDown(ByVal keyCode As VirtualKeyCode) As Boolean
            SyncLock bloqueo
                Dim codigo As Byte = InputSimulator2.KeyCode(KeySym(keyCode))
                If codigo = 0 Then Return False
                Dim mapa(31) As Byte
                XQueryKeymap(Display(), mapa)
                Return (mapa(codigo \ 8) And (1 << (codigo Mod 8))) <> 0
            End SyncLock
        End Function

        ''' <summary>Presses the modifiers in order, strokes the key and releases the modifiers in reverse order.</summary>
        Public Shared Sub SimulateModifiedKeyStroke(ByVal modifierKeyCodes As IEnumerable(Of VirtualKeyCode), ByVal keyCode As VirtualKeyCode)
            Dim modificadores As List(Of VirtualKeyCode) = If(modifierKeyCodes Is Nothing, New List(Of VirtualKeyCode), modifierKeyCodes.ToList())
            For Each modificador In modificadores
                SimulateKeyDown(modificador)
            Next
            SimulateKeyPress(keyCode)
            For i As Integer = modificadores.Count - 1 To 0 Step -1
                SimulateKeyUp(modificadores(i))
            Next
        End Sub

        Public Shared Sub SimulateModifiedKeyStroke(ByVal modifierKeyCode As VirtualKeyCode, ByVal keyCode As VirtualKeyCode)
            SimulateModifiedKeyStroke({modifierKeyCode}, keyCode)
        End Sub

        ''' <summary>Types each character with the key that gives it in the X keyboard map (with Shift where its
        ''' symbol is on the shifted level). A character the keyboard map has no key for is left out.</summary>
        Public Shared Sub SimulateTextEntry(ByVal text As String)
            If String.IsNullOrEmpty(text) Then Return
            SyncLock bloqueo
                Dim shift As Byte = KeyCode(&HFFE1)
                For Each caracter As Char In text
                    Dim sym As Integer
                    Select Case caracter
                        Case vbCr(0) : Continue For
                        Case vbLf(0) : sym = &HFF0D
                        Case vbTab(0) : sym = &HFF09
                        Case Else
                            sym = AscW(caracter)
                            If sym >= &H100 Then sym = &H1000000 Or sym
                    End Select
                    Dim codigo As Byte = KeyCode(sym)
                    If codigo = 0 Then Continue For
                    Dim conShift As Boolean = XKeycodeToKeysym(Display(), codigo, 0).ToInt64() <> sym AndAlso
                                              XKeycodeToKeysym(Display(), codigo, 1).ToInt64() = sym
                    If conShift Then Enviar(shift, True)
                    Enviar(codigo, True)
                    Enviar(codigo, False)
                    If conShift Then Enviar(shift, False)
                Next
            End SyncLock
        End Sub

    End Class

End Namespace
