''' <summary>
''' Keeps the dictation language and its numeric code in shared module fields, which getters return
''' as they are, logging any exception and then returning Nothing or 0.
''' </summary>
Public Module Globales
    Public Enum LenguaDictado
        SPANISH = 1
        ENGLISH = 2
        FRENCH = 3
        DUTCH = 4
        GERMAN = 5
        ITALIAN = 6
    End Enum
    Public lengua As String
    ''' <summary>
    ''' Starts at 0, which matches no LenguaDictado member because those begin at 1.
    ''' </summary>
    Public cod_language As Short = 0
    Public m_tipoFormulario As String = "0"

    Function getLengua() As String
        Try
            Return lengua
        Catch ex As Exception
            LogFile.CLogFile.addError("Exception. Globales.vb - Function getLengua", ex)
            Return Nothing
        End Try
    End Function

    Function getCod_language() As Short
        Try
            Return cod_language
        Catch ex As Exception
            LogFile.CLogFile.addError("Exception. Globales.vb - Function getCod_language", ex)
            Return 0
        End Try
    End Function
End Module
