''' <summary>
''' Una tecla (Keys) con sus modificadores, y su nombre legible, p. ej. "Ctrl + F5".
''' </summary>
Public Class OurKey

    Private m_Tecla As Keys

    Public Sub New(ByVal tecla As Keys)
        m_Tecla = tecla
    End Sub

    Public ReadOnly Property Tecla() As Keys
        Get
            Return m_Tecla
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return getKeyToString(m_Tecla)
    End Function

    ''' <summary>
    ''' Los modificadores van delante, en el orden Ctrl, Shift, Alt, unidos por " + ". Una tecla que
    ''' es ella misma un modificador (ControlKey, ShiftKey, Menu) sólo aparece como modificador.
    ''' </summary>
    Public Shared Function getKeyToString(ByVal tecla As Keys) As String
        Dim partes As New List(Of String)
        Dim codigo As Keys = tecla And Keys.KeyCode
        If (tecla And Keys.Control) = Keys.Control OrElse EsModificador(codigo, Keys.Control) Then partes.Add("Ctrl")
        If (tecla And Keys.Shift) = Keys.Shift OrElse EsModificador(codigo, Keys.Shift) Then partes.Add("Shift")
        If (tecla And Keys.Alt) = Keys.Alt OrElse EsModificador(codigo, Keys.Alt) Then partes.Add("Alt")
        If codigo <> Keys.None AndAlso Not EsModificador(codigo, Keys.Modifiers) Then partes.Add(NombreTecla(codigo))
        If partes.Count = 0 Then Return Keys.None.ToString()
        Return String.Join(" + ", partes.ToArray())
    End Function

    ''' <summary>
    ''' Dice si el código de tecla es la propia tecla del modificador indicado (o de cualquiera de
    ''' los indicados).
    ''' </summary>
    Public Shared Function EsModificador(ByVal codigo As Keys, ByVal modificador As Keys) As Boolean
        Select Case codigo
            Case Keys.ControlKey, Keys.LControlKey, Keys.RControlKey
                Return (modificador And Keys.Control) = Keys.Control
            Case Keys.ShiftKey, Keys.LShiftKey, Keys.RShiftKey
                Return (modificador And Keys.Shift) = Keys.Shift
            Case Keys.Menu, Keys.LMenu, Keys.RMenu
                Return (modificador And Keys.Alt) = Keys.Alt
        End Select
        Return False
    End Function

    Private Shared Function NombreTecla(ByVal codigo As Keys) As String
        Select Case codigo
            Case Keys.D0 To Keys.D9
                Return ChrW(AscW("0"c) + (codigo - Keys.D0))
            Case Keys.NumPad0 To Keys.NumPad9
                Return "Num " & (codigo - Keys.NumPad0).ToString()
            Case Keys.Add : Return "Num +"
            Case Keys.Subtract : Return "Num -"
            Case Keys.Multiply : Return "Num *"
            Case Keys.Divide : Return "Num /"
            Case Keys.Decimal : Return "Num ."
            Case Keys.Return : Return "Enter"
            Case Keys.Escape : Return "Esc"
            Case Keys.Back : Return "Backspace"
            Case Keys.Delete : Return "Del"
            Case Keys.Insert : Return "Ins"
            Case Keys.PageUp : Return "PageUp"
            Case Keys.PageDown : Return "PageDown"
            Case Keys.Capital : Return "CapsLock"
            Case Keys.LWin, Keys.RWin : Return "Win"
        End Select
        Return codigo.ToString()
    End Function

End Class
