''' <summary>
''' Convierte los valores de un enum en el texto del recurso "&lt;Enum&gt;_&lt;Miembro&gt;" del
''' ResourceManager dado, y el texto otra vez en el valor. Si falta la clave se usa el nombre del
''' miembro. La descripción de un valor es el recurso "&lt;Enum&gt;Descripcion_&lt;Miembro&gt;".
''' </summary>
Public Class ResourceEnumConverter
    Inherits EnumConverter

    Private m_ResourceManager As ResourceManager

    Public Sub New(ByVal type As Type, ByVal resourceManager As ResourceManager)
        MyBase.New(type)
        m_ResourceManager = resourceManager
    End Sub

    Private Function Texto(ByVal value As Object, ByVal culture As CultureInfo, ByVal descripcion As Boolean) As String
        Dim nombre As String = [Enum].GetName(EnumType, value)
        If nombre Is Nothing Then Return value.ToString()
        Dim clave As String = EnumType.Name & If(descripcion, "Descripcion_", "_") & nombre
        Dim s As String = Nothing
        If m_ResourceManager IsNot Nothing Then
            s = m_ResourceManager.GetString(clave, If(culture, CultureInfo.CurrentUICulture))
        End If
        If String.IsNullOrEmpty(s) Then s = nombre
        Return s
    End Function

    Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
        If destinationType Is GetType(String) AndAlso value IsNot Nothing AndAlso value.GetType() Is EnumType Then
            Return Texto(value, culture, False)
        End If
        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function

    Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
        If TypeOf value Is String Then
            For Each v As Object In [Enum].GetValues(EnumType)
                If Texto(v, culture, False) = CStr(value) Then Return v
            Next
        End If
        Return MyBase.ConvertFrom(context, culture, value)
    End Function

    Private Shared Function TextoDe(ByVal value As [Enum], ByVal culture As CultureInfo, ByVal descripcion As Boolean) As String
        Dim conv As ResourceEnumConverter = TryCast(TypeDescriptor.GetConverter(value.GetType()), ResourceEnumConverter)
        If conv Is Nothing Then Return value.ToString()
        Return conv.Texto(value, culture, descripcion)
    End Function

    Public Overloads Shared Function ConvertToString(ByVal value As [Enum]) As String
        Return TextoDe(value, Nothing, False)
    End Function

    Public Overloads Shared Function ConvertToString(ByVal value As [Enum], ByVal culture As CultureInfo) As String
        Return TextoDe(value, culture, False)
    End Function

    Public Overloads Shared Function ConvertToString(ByVal value As [Enum], ByVal descripcion As Boolean) As String
        Return TextoDe(value, Nothing, descripcion)
    End Function
End Class
