' Stand-in for InterceptKeys.globalKeyboardHook, the low-level Windows keyboard hook (SetWindowsHookEx
' WH_KEYBOARD_LL) that the program uses to catch keys of keyboard devices. Windows hooks do not exist
' here: the hook filters the key messages of the program's own windows (Application.AddMessageFilter on
' the thread that creates it) and raises KeyDown/KeyUp for the keys in HookedKeys. A handler that sets
' Handled swallows the key. Shared control counts the Control presses the program made itself; a
' Control key release takes one off.

Namespace InterceptKeys

    Public Class globalKeyboardHook
        Implements IMessageFilter

        Private Const WM_KEYDOWN As Integer = &H100
        Private Const WM_KEYUP As Integer = &H101
        Private Const WM_SYSKEYDOWN As Integer = &H104
        Private Const WM_SYSKEYUP As Integer = &H105

        Public Shared control As Integer

        Public HookedKeys As New List(Of Keys)

        Public Event KeyDown As KeyEventHandler
        Public Event KeyUp As KeyEventHandler

        Public Sub New()
            hook()
        End Sub

        Public Sub hook()
            Application.AddMessageFilter(Me)
        End Sub

        Public Sub unhook()
            Application.RemoveMessageFilter(Me)
        End Sub

        Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
            Dim bajada As Boolean = (m.Msg = WM_KEYDOWN OrElse m.Msg = WM_SYSKEYDOWN)
            Dim subida As Boolean = (m.Msg = WM_KEYUP OrElse m.Msg = WM_SYSKEYUP)
            If Not bajada AndAlso Not subida Then Return False

            Dim tecla As Keys = CType(m.WParam.ToInt32() And &HFFFF, Keys)
            If subida AndAlso control > 0 AndAlso (tecla = Keys.ControlKey OrElse tecla = Keys.LControlKey OrElse tecla = Keys.RControlKey) Then
                control -= 1
            End If

            Dim conModificadores As Keys = tecla Or Windows.Forms.Control.ModifierKeys
            If Not HookedKeys.Contains(tecla) AndAlso Not HookedKeys.Contains(conModificadores) Then Return False

            Dim e As New KeyEventArgs(conModificadores)
            If bajada Then
                RaiseEvent KeyDown(Me, e)
            Else
                RaiseEvent KeyUp(Me, e)
            End If
            Return e.Handled
        End Function

    End Class

End Namespace
