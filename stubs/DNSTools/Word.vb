' Stand-in for Word automation (Microsoft.Office.Interop.Word), with only what DLLDragon calls to jump
' to a [field]: Global.Selection.Find. Word counts as running with a document open when the environment
' variable DNSTOOLS_WORD_DOCUMENT names a text file; that text is the document. Find.Execute moves the
' selection, kept for the whole process, and writes what it selected to the log (LogFile.CLogFile) as
' "Word Find: selected ...".
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Text.RegularExpressions

Namespace Microsoft.Office.Interop.Word

    Public Enum WdFindWrap
        wdFindStop = 0
        wdFindContinue = 1
    End Enum

    Public Interface IGlobal
        ReadOnly Property Selection As Selection
    End Interface

    <ComImport, Guid("BDD6F6DD-0ADD-42B3-A95A-07B526812E9B"), CoClass(GetType(GlobalClass))>
    Public Interface [Global]
        Inherits IGlobal
    End Interface

    Public Class GlobalClass
        Implements [Global]

        Private Shared s_Seleccion As Selection

        Public Sub New()
            Dim ruta As String = Environment.GetEnvironmentVariable("DNSTOOLS_WORD_DOCUMENT")
            If String.IsNullOrEmpty(ruta) OrElse Not IO.File.Exists(ruta) Then Throw New COMException("Word is not running.")
            Dim texto As String = IO.File.ReadAllText(ruta)
            If s_Seleccion Is Nothing OrElse s_Seleccion.Documento <> texto Then s_Seleccion = New Selection(texto)
        End Sub

        Public ReadOnly Property Selection As Selection Implements IGlobal.Selection
            Get
                Return s_Seleccion
            End Get
        End Property
    End Class

    Public Class Selection
        Friend ReadOnly Documento As String
        Friend Inicio As Integer
        Friend Fin As Integer
        Private ReadOnly m_Find As Find

        Friend Sub New(ByVal documento As String)
            Me.Documento = documento
            m_Find = New Find(Me)
        End Sub

        Public ReadOnly Property Find As Find
            Get
                Return m_Find
            End Get
        End Property
    End Class

    Public Class Replacement
        Public Property Text As String = ""
    End Class

    Public Class Find
        Private ReadOnly m_Seleccion As Selection

        Public Property Text As String = ""
        Public ReadOnly Property Replacement As New Replacement
        Public Property Forward As Boolean = True
        Public Property Wrap As WdFindWrap = WdFindWrap.wdFindStop
        Public Property Format As Boolean
        Public Property MatchCase As Boolean
        Public Property MatchWholeWord As Boolean
        Public Property MatchAllWordForms As Boolean
        Public Property MatchWildcards As Boolean

        Friend Sub New(ByVal seleccion As Selection)
            m_Seleccion = seleccion
        End Sub

        Public Sub ClearFormatting()
            Format = False
        End Sub

        ''' <summary>
        ''' Looks after the selection (forward) or before it, wrapping round the document when Wrap is
        ''' wdFindContinue, and selects what it finds.
        ''' </summary>
        Public Function Execute() As Boolean
            Dim patron As String = If(MatchWildcards, PatronComodines(Text), Regex.Escape(Text))
            If MatchWholeWord Then patron = "\b" & patron & "\b"
            Dim opciones As RegexOptions = If(MatchCase, RegexOptions.None, RegexOptions.IgnoreCase)
            Dim todas As List(Of Match) = Regex.Matches(m_Seleccion.Documento, patron, opciones).Cast(Of Match)().ToList()
            Dim hallada As Match
            If Forward Then
                hallada = todas.FirstOrDefault(Function(m) m.Index >= m_Seleccion.Fin)
                If hallada Is Nothing AndAlso Wrap = WdFindWrap.wdFindContinue Then hallada = todas.FirstOrDefault()
            Else
                hallada = todas.LastOrDefault(Function(m) m.Index + m.Length <= m_Seleccion.Inicio)
                If hallada Is Nothing AndAlso Wrap = WdFindWrap.wdFindContinue Then hallada = todas.LastOrDefault()
            End If
            If hallada Is Nothing Then
                LogFile.CLogFile.addDebug("Word Find: no match for " & Text)
                Return False
            End If
            m_Seleccion.Inicio = hallada.Index
            m_Seleccion.Fin = hallada.Index + hallada.Length
            LogFile.CLogFile.addDebug("Word Find: selected " & hallada.Value & " at " & hallada.Index)
            Return True
        End Function

        ''' <summary>
        ''' Word wildcards as a regular expression: \x is x itself, * any run of characters (the
        ''' shortest), ? one character, [..] a set.
        ''' </summary>
        Private Shared Function PatronComodines(ByVal texto As String) As String
            Dim sb As New StringBuilder
            Dim i As Integer = 0
            While i < texto.Length
                Dim c As Char = texto(i)
                If c = "\"c AndAlso i + 1 < texto.Length Then
                    i += 1
                    sb.Append(Regex.Escape(texto(i).ToString()))
                ElseIf c = "*"c Then
                    sb.Append(".*?")
                ElseIf c = "?"c Then
                    sb.Append(".")
                ElseIf c = "["c OrElse c = "]"c Then
                    sb.Append(c)
                Else
                    sb.Append(Regex.Escape(c.ToString()))
                End If
                i += 1
            End While
            Return sb.ToString()
        End Function
    End Class

End Namespace
