''' <summary>
''' Holds a name and a value as two strings, through plain get/set properties that store and return
''' them unchanged, with no validation.
''' </summary>
Public Class CampoPost
    Private c_Nombre As String
    Private c_Valor As String
    Public Property Nombre() As String
        Get
            Return c_Nombre
        End Get
        Set(ByVal Value As String)
            c_Nombre = Value
        End Set
    End Property

    Public Property Valor() As String
        Get
            Return c_Valor
        End Get
        Set(ByVal Value As String)
            c_Valor = Value
        End Set
    End Property
End Class
