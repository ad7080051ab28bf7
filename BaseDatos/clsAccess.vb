' Wraps an OleDb connection to a database file and runs SELECT-style queries into a DataSet. The
' constructor builds the connection string from the Office year and opens and closes the
' connection once to check it. EjecutarQuery then opens the connection, fills a fresh DataSet
' through a fresh adapter, replaces nulls in the first table and closes. Results are read
' afterwards from the DataSet property, so each query overwrites the previous one's.
Imports System.Data.oledb
Imports System.Data.OleDb.OleDbConnection

Public Class clsAccess

    Private c_ConnectionString As String
    Private c_Connection As OleDbConnection
    Private c_da As OleDbDataAdapter
    Private c_ds As DataSet

    Property ConnectionString() As String
        Get
            Return c_ConnectionString
        End Get
        Set(ByVal Value As String)
            c_ConnectionString = Value
        End Set
    End Property

    Property Connection() As OleDbConnection
        Get
            Return c_Connection
        End Get
        Set(ByVal Value As OleDbConnection)
            c_Connection = Value
        End Set
    End Property

    Property DataAdapter() As OleDbDataAdapter
        Get
            Return c_da
        End Get
        Set(ByVal Value As OleDbDataAdapter)
            c_da = Value
        End Set
    End Property

    Property DataSet() As DataSet
        Get
            Return c_ds
        End Get
        Set(ByVal Value As DataSet)
            c_ds = Value
        End Set
    End Property

    ''' <summary>
    ''' Years 2003 and 2007 and any unlisted year, such as 2012 through Case Else, get the Jet
    ''' provider; only 2010 and 2013 get an ACE provider.
    ''' </summary>
    Sub New(ByVal NombreBase As String, ByVal AñoOffice As Integer)
        Connection = New OleDbConnection
        Select Case AñoOffice
            Case 2003
                ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & NombreBase
            Case 2007
                ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & NombreBase
            Case 2010
                ConnectionString = "Provider=Microsoft.ACE.Oledb.14.0;Data Source=" & NombreBase
            Case 2013
                ConnectionString = "Provider=Microsoft.ACE.Oledb.15.0;Data Source=" & NombreBase
            Case Else
                ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & NombreBase
        End Select

        Connection.ConnectionString = ConnectionString
        ' Opening and closing once makes a bad path or missing provider throw from the
        ' constructor; the Catch rethrows the same exception unchanged.
        Try
            AbrirConexion()
            CerrarConexion()
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub AbrirConexion()
        Connection.Open()
    End Sub

    Public Sub CerrarConexion()
        Connection.Close()
    End Sub

    ''' <summary>
    ''' The connection is opened before the Try, so the Finally closes it only when the open
    ''' succeeded, including when Fill throws.
    ''' </summary>
    Public Sub EjecutarQuery(ByVal Query As String)
        AbrirConexion()
        Try
            DataAdapter = New OleDbDataAdapter(Query, Connection)
            DataSet = New DataSet
            DataAdapter.Fill(DataSet)
            SacarNulosDataSet(DataSet)
        Finally
            CerrarConexion()
        End Try
    End Sub

    ''' <summary>
    ''' Only the first table is scanned; a DBNull becomes "" in String columns and 0 elsewhere.
    ''' </summary>
    Private Sub SacarNulosDataSet(ByRef DataSet1 As DataSet)
        If DataSet1.Tables.Count > 0 Then
            For Each Row1 As DataRow In DataSet1.Tables(0).Rows
                For Each Column1 As DataColumn In DataSet1.Tables(0).Columns
                    If IsDBNull(Row1.Item(Column1)) Then
                        ' The comparison uses the type's full name, so only exact System.String
                        ' columns get the empty string.
                        If Column1.DataType.ToString = "System.String" Then
                            Row1.Item(Column1) = ""
                        Else
                            ' A column that rejects 0, such as a date column, makes the assignment
                            ' throw; the empty Catch leaves that cell DBNull.
                            Try
                                Row1.Item(Column1) = 0
                            Catch ex As Exception
                            End Try
                        End If
                    End If
                Next
            Next
        End If
    End Sub

End Class
