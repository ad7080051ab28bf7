''' <summary>
''' Caracteristicas de una columna tal como las devuelve INFORMATION_SCHEMA.COLUMNS.
''' </summary>
Public Class TipoColumna

    ''' <summary>
    ''' Type name as compared in ToString, which matches it against the literal lower-case names in
    ''' its Select Case; a name not listed there is returned bare.
    ''' </summary>
    Private c_TipoDato As String
    ''' <summary>
    ''' Length for character and binary types, where -1 stands for a max-length column and is
    ''' written as (max).
    ''' </summary>
    Private c_TamañoMaximo As Integer
    Private c_PrecisionNumerica As Integer
    Private c_EscalaNumerica As Integer

    Public Property TipoDato() As String
        Get
            Return c_TipoDato
        End Get
        Set(ByVal Value As String)
            c_TipoDato = Value
        End Set
    End Property

    Public Property TamañoMaximo() As Integer
        Get
            Return c_TamañoMaximo
        End Get
        Set(ByVal Value As Integer)
            c_TamañoMaximo = Value
        End Set
    End Property

    Public Property PrecisionNumerica() As Integer
        Get
            Return c_PrecisionNumerica
        End Get
        Set(ByVal Value As Integer)
            c_PrecisionNumerica = Value
        End Set
    End Property

    Public Property EscalaNumerica() As Integer
        Get
            Return c_EscalaNumerica
        End Get
        Set(ByVal Value As Integer)
            c_EscalaNumerica = Value
        End Set
    End Property

    ''' <summary>
    ''' Devuelve el tipo como se escribe en SQL Server. Ej: varchar(50), decimal(18,2), int
    ''' </summary>
    Public Overrides Function ToString() As String
        Select Case TipoDato
            Case "char", "varchar", "nchar", "nvarchar", "binary", "varbinary"
                ' The -1 check must come before the general case, so nvarchar with -1 gives
                ' nvarchar(max). Any other length, 0 included, is written as is, e.g. varchar with
                ' 50 gives varchar(50).
                If TamañoMaximo = -1 Then
                    Return TipoDato & "(max)"
                End If
                Return TipoDato & "(" & TamañoMaximo & ")"
            Case "decimal", "numeric"
                ' Precision and scale are both written, so 18 and 2 give decimal(18,2); types such
                ' as int or datetime fall to Case Else and carry no size.
                Return TipoDato & "(" & PrecisionNumerica & "," & EscalaNumerica & ")"
            Case Else
                Return TipoDato
        End Select
    End Function

End Class
