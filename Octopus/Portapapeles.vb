' Saves the clipboard's contents into shared fields, puts them back later, and reads clipboard
' text, running each access on a new STA thread that the caller joins, because the clipboard needs
' a single-threaded apartment. Each save keeps only one format, and m_Contiene records which one
' so HiloCargarEstado knows what to restore. GuardarEstado is meant to run before CargarEstado;
' until a save finds something, m_Contiene is zero and a restore changes nothing.
Imports LogFile
Imports System.Threading
Imports System.Collections.Specialized

Public Class Portapapeles

#Region " Variables "

    Private Const AUDIO As Integer = 1
    Private Const FILE_DROP_LIST As Integer = 2
    Private Const IMAGE As Integer = 3
    Private Const TEXT As Integer = 4

    Private Shared m_Audio As System.IO.Stream
    Private Shared m_FileDropList As StringCollection
    Private Shared m_Image As Image
    Private Shared m_Text As String

    ''' <summary>
    ''' Holds one of the four constants above; zero means nothing has been saved yet.
    ''' </summary>
    Private Shared m_Contiene As Integer

    ''' <summary>
    ''' Kept across reads: when the clipboard has no text, LeerTexto returns an earlier read's text,
    ''' or an empty string if none succeeded.
    ''' </summary>
    Private Shared m_LeerTexto As String = ""

#End Region

#Region " Propiedades "

    Public Shared ReadOnly Property LeerTexto() As String
        Get

            Dim HiloLeer As New Thread(AddressOf HiloLeerTexto)

            ' The apartment state must be set before Start, which is why it comes first.
            HiloLeer.SetApartmentState(ApartmentState.STA)
            HiloLeer.Start()
            ' Join blocks the caller until the worker has written m_LeerTexto, so the returned
            ' value comes from this read.
            HiloLeer.Join()

            Return (m_LeerTexto)

        End Get
    End Property

#End Region

#Region " Metodos Publicos "

    Public Shared Sub GuardarEstado()
        Dim Hilo As New Thread(AddressOf HiloGuardarEstado)

        Hilo.SetApartmentState(ApartmentState.STA)
        Hilo.Start()
        Hilo.Join()
    End Sub

    Public Shared Sub CargarEstado()
        Try
            Dim Hilo As New Thread(AddressOf HiloCargarEstado)

            Hilo.SetApartmentState(ApartmentState.STA)
            Hilo.Start()
            Hilo.Join()
        Catch ex As Exception
            CLogFile.addError(ex)
        End Try
    End Sub

#End Region

#Region " Hilos "

    Public Shared Sub HiloCargarEstado()
        Try
            If m_Contiene = AUDIO Then
                My.Computer.Clipboard.SetAudio(m_Audio)
            ElseIf m_Contiene = FILE_DROP_LIST Then
                My.Computer.Clipboard.SetFileDropList(m_FileDropList)
            ElseIf m_Contiene = IMAGE Then
                My.Computer.Clipboard.SetImage(m_Image)
            ElseIf m_Contiene = TEXT Then
                My.Computer.Clipboard.SetText(m_Text)
            End If

        Catch ex As Exception
            CLogFile.addError(ex)
        End Try

    End Sub

    Public Shared Sub HiloGuardarEstado()
        Try

            ' The check order sets priority: a clipboard holding both an image and text saves only
            ' the image. If nothing matches, m_Contiene and the fields keep the previous save.
            If My.Computer.Clipboard.ContainsAudio = True Then
                m_Audio = My.Computer.Clipboard.GetAudioStream
                m_Contiene = AUDIO
            ElseIf My.Computer.Clipboard.ContainsFileDropList = True Then
                m_FileDropList = My.Computer.Clipboard.GetFileDropList
                m_Contiene = FILE_DROP_LIST
            ElseIf My.Computer.Clipboard.ContainsImage = True Then
                m_Image = My.Computer.Clipboard.GetImage
                m_Contiene = IMAGE
            ElseIf My.Computer.Clipboard.ContainsText = True Then
                m_Text = My.Computer.Clipboard.GetText
                m_Contiene = TEXT
            End If

        Catch ex As Exception
            CLogFile.addError(ex)
        End Try


    End Sub

    Public Shared Sub HiloLeerTexto()

        Try
            If My.Computer.Clipboard.ContainsText = True Then
                m_LeerTexto = My.Computer.Clipboard.GetText
            End If

        Catch ex As Exception
            CLogFile.addError(ex)
        End Try

    End Sub


#End Region

End Class
