' Holds the name, value, SQL Server type and direction of one stored-procedure or command
' parameter as plain settable data. Nothing here creates or sends a SqlParameter, so other code
' must read these four properties and build the real parameter from them.
Imports System.Data
Imports System.Data.SqlClient

Public Class clsParametro

    Private c_Nombre As String
    Private c_Valor As Object
    Private c_Tipo As SqlDbType
    Private c_Direccion As ParameterDirection

    Public Property Nombre() As String
        Get
            Return Me.c_Nombre
        End Get
        Set(ByVal Value As String)
            Me.c_Nombre = Value
        End Set

    End Property

    Public Property Valor() As Object
        Get
            Return Me.c_Valor
        End Get
        Set(ByVal Value As Object)
            Me.c_Valor = Value
        End Set

    End Property

    Public Property Tipo() As SqlDbType
        Get
            Return Me.c_Tipo
        End Get
        Set(ByVal Value As SqlDbType)
            Me.c_Tipo = Value
        End Set
    End Property

    Public Property Direccion() As ParameterDirection
        Get
            Return Me.c_Direccion
        End Get
        Set(ByVal Value As ParameterDirection)
            Me.c_Direccion = Value
        End Set

    End Property

    ''' <summary>
    ''' Sets all four values through the properties. The parameterless constructor below leaves
    ''' Nombre and Valor as Nothing and both enums at their default value 0.
    ''' </summary>
    Sub New(ByVal Nombre As String, ByVal Valor As Object, ByVal Tipo As SqlDbType, ByVal Direccion As ParameterDirection)
        Me.Nombre = Nombre
        Me.Valor = Valor
        Me.Tipo = Tipo
        Me.Direccion = Direccion
    End Sub

    Sub New()
    End Sub

End Class
