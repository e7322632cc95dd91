' Stand-in for the Dragon NaturallySpeaking SDK type library DgnVocTools (vocabulary tools), with only
' what DLLDragon calls: it is built for a speaker and a vocabulary and hands out its two tools.
Imports System.Runtime.InteropServices

Namespace DgnVocTools

    Public Interface IDgnVocabularyBuilder
    End Interface

    Public Interface IDgnWordAnalyzer
    End Interface

    Public Interface IDgnVocTools
        Sub Initialize(ByVal Speaker As String, ByVal Topic As String)
        ReadOnly Property VocabularyBuilder As IDgnVocabularyBuilder
        ReadOnly Property WordAnalyzer As IDgnWordAnalyzer
    End Interface

    <ComImport, Guid("E4E0B74A-6208-4D2B-8DDB-ECFAEE74BD11"), CoClass(GetType(DgnVocToolsClass))>
    Public Interface DgnVocTools
        Inherits IDgnVocTools
    End Interface

    Public Class DgnVocToolsClass
        Implements DgnVocTools

        Private Class Herramienta
            Implements IDgnVocabularyBuilder, IDgnWordAnalyzer
        End Class

        Private m_Herramienta As Herramienta

        ''' <summary>
        ''' The tools serve one speaker and vocabulary; without a speaker there is nothing to build.
        ''' </summary>
        Public Sub Initialize(ByVal Speaker As String, ByVal Topic As String) Implements IDgnVocTools.Initialize
            If String.IsNullOrEmpty(Speaker) Then Throw New COMException("No speaker is loaded.")
            m_Herramienta = New Herramienta
        End Sub

        Public ReadOnly Property VocabularyBuilder As IDgnVocabularyBuilder Implements IDgnVocTools.VocabularyBuilder
            Get
                Return m_Herramienta
            End Get
        End Property

        Public ReadOnly Property WordAnalyzer As IDgnWordAnalyzer Implements IDgnVocTools.WordAnalyzer
            Get
                Return m_Herramienta
            End Get
        End Property
    End Class

End Namespace
