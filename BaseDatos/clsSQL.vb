Imports System.Data.SqlClient

''' <summary>
''' Wraps one SqlConnection and runs every statement through the same pattern: open the connection,
''' build a new adapter or command, fill a fresh DataSet into the DataSet property, then close.
''' Callers read results from DataSet after each call. The next call replaces it, so a method that
''' runs more queries while looping over a result keeps its own reference to the table.
''' </summary>
Public Class clsSQL

    ''' <summary>
    ''' Set by the constructors and copied into Connection.ConnectionString there. Assigning this
    ''' property later does not change the connection that is already built.
    ''' </summary>
    Private c_ConnectionString As String
    Private c_Connection As SqlConnection
    ''' <summary>
    ''' The adapter, DataSet and Command fields hold only the objects from the most recent call.
    ''' ObtenerValorParametroOut* reads output values from Command, so it must run before any other
    ''' call replaces Command.
    ''' </summary>
    Private c_da As SqlDataAdapter
    Private c_ds As DataSet
    Private c_Command As SqlCommand
    ''' <summary>
    ''' A 1-based VB Collection of clsParametro that the single-argument LlamarStoredProcedure
    ''' consumes. It is not cleared after a call, so parameters carry over to the next procedure
    ''' until InicializarParametros runs.
    ''' </summary>
    Private c_Parametros As Collection
    ''' <summary>
    ''' The last clsParametro built by AgregarParametro. The same object is also held in Parametros,
    ''' so changing one changes the other.
    ''' </summary>
    Private c_Parametro As clsParametro

    Public Property ConnectionString() As String
        Get
            Return c_ConnectionString
        End Get
        Set(value As String)
            c_ConnectionString = value
        End Set
    End Property

    Public Property Connection() As SqlConnection
        Get
            Return c_Connection
        End Get
        Set(value As SqlConnection)
            c_Connection = value
        End Set
    End Property

    Public Property DataAdapter() As SqlDataAdapter
        Get
            Return c_da
        End Get
        Set(value As SqlDataAdapter)
            c_da = value
        End Set
    End Property

    Public Property DataSet() As DataSet
        Get
            Return c_ds
        End Get
        Set(value As DataSet)
            c_ds = value
        End Set
    End Property

    Public Property Command() As SqlCommand
        Get
            Return c_Command
        End Get
        Set(value As SqlCommand)
            c_Command = value
        End Set
    End Property

    Public Property Parametros() As Collection
        Get
            Return c_Parametros
        End Get
        Set(value As Collection)
            c_Parametros = value
        End Set
    End Property

    Public Property Parametro() As clsParametro
        Get
            Return c_Parametro
        End Get
        Set(value As clsParametro)
            c_Parametro = value
        End Set
    End Property

    ''' <summary>
    ''' Inicializa la conexion utilizando integrated security = true
    ''' </summary>
    ''' <param name="DataSource">Base de Datos Origen</param>
    ''' <param name="NombreBase">Nombre de la Base de Datos</param>
    Public Sub New(ByVal DataSource As String, ByVal NombreBase As String)
        ' Builds a Windows-authentication connection string. For DataSource "srv" and NombreBase
        ' "db" it gives "Data Source=srv;Initial Catalog=db;Integrated Security=True".
        Connection = New SqlConnection
        ConnectionString = "Data Source=" & DataSource & ";Initial Catalog=" & NombreBase & ";" & "Integrated Security=True"
        Connection.ConnectionString = ConnectionString
        Me.Connection = Connection
        ' Opening and closing right away makes a wrong server, database or login fail inside New.
        ' The rethrow keeps the original exception and stack for the caller.
        Try
            AbrirConexion()
            CerrarConexion()
        Catch ex As Exception
            Throw
        End Try
    End Sub
    
    ''' <summary>
    ''' Inicializa la conexion a la Base de Datos
    ''' </summary>
    ''' <param name="DataSource">Base de Datos Origen</param>
    ''' <param name="NombreBase">Nombre de la Base de Datos</param>
    ''' <param name="Usuario">Usuario de la Base de Datos</param>
    ''' <param name="Contraseña">Contraseña de la Base de Datos</param>
    Public Sub New(ByVal DataSource As String, ByVal NombreBase As String, ByVal Usuario As String, ByVal Contraseña As String)
        Connection = New SqlConnection
        ' Same test-open as the integrated-security constructor, but with SQL login credentials.
        ' For user "u" and password "p" the string ends with "User ID = u;Password=p;".
        ConnectionString = "Data Source=" & DataSource & ";Initial Catalog=" & NombreBase & ";" & "User ID = " & Usuario & ";Password=" & Contraseña & ";"

        Connection.ConnectionString = ConnectionString
        Me.Connection = Connection
        Try
            AbrirConexion()
            CerrarConexion()
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Inicializa la conexion utilizando la cadena de conexion suministrada
    ''' </summary>
    ''' <param name="ConnectionString">Cadena de Conexion</param>
    Public Sub New(ByVal ConnectionString As String)
        Connection = New SqlConnection
        ' Me. is required here because the parameter has the same name as the property. Without
        ' it, the parameter would be assigned to itself.
        Me.ConnectionString = ConnectionString
        Connection.ConnectionString = Me.ConnectionString
        Me.Connection = Connection

        Try
            AbrirConexion()
            CerrarConexion()
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' SqlConnection.Open throws if the connection is already open. Every query method therefore
    ''' expects a closed connection on entry and closes it again in Finally.
    ''' </summary>
    Public Sub AbrirConexion()
        Connection.Open()
    End Sub

    Public Sub CerrarConexion()
        Connection.Close()
    End Sub

    ''' <summary>
    ''' Used for SELECTs, DDL and DML alike, because Fill runs whatever batch it gets. A statement
    ''' that returns no result set leaves DataSet with no tables, so callers index Tables(0) only
    ''' after queries that return rows. The SqlCommand default timeout of 30 seconds applies.
    ''' </summary>
    Public Sub EjecutarQuery(ByVal Query As String)
        AbrirConexion()
        Try
            DataAdapter = New SqlDataAdapter(Query, Connection)
            DataSet = New DataSet
            DataAdapter.Fill(DataSet)
        Finally
            ' Closing in Finally returns the connection to the closed state even when Fill throws.
            ' Without it, the next AbrirConexion would fail.
            CerrarConexion()
        End Try
    End Sub

    Public Sub EjecutarQuerySinTimeout(ByVal Query As String)
        AbrirConexion()
        Try
            DataAdapter = New SqlDataAdapter(Query, Connection)
            DataSet = New DataSet
            ' A CommandTimeout of 0 makes the command wait with no limit. It is set on the
            ' SelectCommand that the adapter constructor created from the query text.
            DataAdapter.SelectCommand.CommandTimeout = 0
            DataAdapter.Fill(DataSet)
        Finally
            CerrarConexion()
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the parameter list with an empty one. Call it before adding parameters for a new
    ''' procedure, so the ones from the previous call are not sent again.
    ''' </summary>
    Public Sub InicializarParametros()
        Parametros = New Collection
    End Sub

    Public Sub AgregarParametro(ByVal Nombre As String, ByVal Valor As Object, ByVal Tipo As SqlDbType, ByVal Direccion As ParameterDirection)
        ' Creates the collection on first use, so parameters can be added without calling
        ' InicializarParametros first.
        If Parametros Is Nothing Then Parametros = New Collection

        Parametro = New clsParametro
        Parametro.Nombre = Nombre
        Parametro.Valor = Valor
        Parametro.Tipo = Tipo
        Parametro.Direccion = Direccion

        Parametros.Add(Parametro)
    End Sub

    ''' <summary>
    ''' Leaves Tipo as Nothing. LlamarStoredProcedure then keeps the SqlDbType that AddWithValue
    ''' infers from the value.
    ''' </summary>
    Public Sub AgregarParametro(ByVal Nombre As String, ByVal Valor As Object, ByVal Direccion As ParameterDirection)
        If Parametros Is Nothing Then Parametros = New Collection

        Parametro = New clsParametro
        Parametro.Nombre = Nombre
        Parametro.Valor = Valor
        Parametro.Direccion = Direccion

        Parametros.Add(Parametro)
    End Sub

    Public Sub EliminarParametro(ByVal Nombre As String)
        Dim I As Integer = 1
        For Each P As clsParametro In Parametros
            If P.Nombre = Nombre Then Parametros.Remove(I)
            I += 1
        Next
    End Sub

    ''' <summary>
    ''' Updates every entry whose name matches and does nothing when none matches. Parametros must
    ''' already exist, because looping over Nothing throws.
    ''' </summary>
    Public Sub ModificarParametro(ByVal Nombre As String, ByVal NuevoValor As Object, ByVal NuevoTipo As SqlDbType, ByVal NuevaDireccion As ParameterDirection)
        For Each P As clsParametro In Parametros
            If P.Nombre = Nombre Then
                P.Valor = NuevoValor
                P.Tipo = NuevoTipo
                P.Direccion = NuevaDireccion
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sends the Parametros list to the procedure. Each value goes in through AddWithValue, then
    ''' the explicit type, when one was given, and the direction are set by looking the parameter up
    ''' by name. Output values can be read from Command only after Fill has run the procedure.
    ''' </summary>
    Public Sub LlamarStoredProcedure(ByVal NombreStoredProcedure As String)
        AbrirConexion()
        Try
            Command = New SqlCommand(NombreStoredProcedure, Connection)
            Command.CommandType = CommandType.StoredProcedure

            ' An empty collection lets a procedure with no parameters run without any setup call.
            If Parametros Is Nothing Then Parametros = New Collection
            For Each P As clsParametro In Parametros
                Command.Parameters.AddWithValue(P.Nombre, P.Valor)
                If P.Tipo.HasValue Then Command.Parameters(P.Nombre).SqlDbType = P.Tipo.Value

                Command.Parameters(P.Nombre).Direction = P.Direccion
            Next

            DataAdapter = New SqlDataAdapter(Command)

            DataSet = New DataSet
            DataAdapter.Fill(DataSet)
            ' Nulls in the first result table are replaced, so callers read "" or 0 instead of
            ' DBNull.
            SacarNulosDataSet(DataSet)
        Finally
            CerrarConexion()
        End Try
    End Sub

    Public Sub LlamarStoredProcedure(ByVal NombreStoredProcedure As String, ByVal NombresParametros As Collection, ByVal ValoresParametros As Collection, ByVal TiposParametros As Collection)
        AbrirConexion()

        Try
            Command = New SqlCommand(NombreStoredProcedure, Connection)
            Command.CommandType = CommandType.StoredProcedure

            For I = 1 To NombresParametros.Count
                ' A Nothing or empty value is sent as DBNull. Any other value is sent as is under
                ' the NVarChar type.
                Command.Parameters.Add(NombresParametros.Item(I), SqlDbType.NVarChar, -1).Value = IIf(String.IsNullOrEmpty(ValoresParametros(I)), DBNull.Value, ValoresParametros(I))

                If TiposParametros(I) = "IN" Then
                    Command.Parameters.Item(NombresParametros.Item(I)).Direction = ParameterDirection.Input
                ElseIf TiposParametros(I) = "OUT" Then
                    Command.Parameters.Item(NombresParametros.Item(I)).Direction = ParameterDirection.Output
                Else
                    Command.Parameters.Item(NombresParametros.Item(I)).Direction = ParameterDirection.Input
                End If
            Next

            DataAdapter = New SqlDataAdapter(Command)

            DataSet = New DataSet
            DataAdapter.Fill(DataSet)
            SacarNulosDataSet(DataSet)
        Finally
            CerrarConexion()
        End Try
    End Sub

    ''' <summary>
    ''' Reads a named parameter from the last Command. Any exception is swallowed and the function
    ''' returns 0, including a missing parameter, no Command, or a value that is not a boxed
    ''' Integer. For example, DBNull becomes "", and DirectCast of a String to Integer throws, so
    ''' the result is 0.
    ''' </summary>
    Public Function ObtenerValorParametroOutInteger(ByVal NombreParametro As String)
        Try
            Return DirectCast(IIf(IsDBNull(Command.Parameters(NombreParametro).Value), "", Command.Parameters(NombreParametro).Value), Integer)
        Catch ex As Exception

        End Try

        Return 0
    End Function

    ''' <summary>
    ''' DBNull becomes "". A value that is not a String makes DirectCast throw, which is caught, so
    ''' the result is "" as well. Values from the NVarChar overload arrive as strings.
    ''' </summary>
    Public Function ObtenerValorParametroOutString(ByVal NombreParametro As String)
        Try
            Return DirectCast(IIf(IsDBNull(Command.Parameters(NombreParametro).Value), "", Command.Parameters(NombreParametro).Value), String)
        Catch ex As Exception

        End Try

        Return ""
    End Function

    ''' <summary>
    ''' An empty string, or Nothing (which VB treats as equal to ""), gives DBNull. Otherwise the
    ''' text is converted with CInt, so "42" gives 42 and non-numeric text throws
    ''' InvalidCastException.
    ''' </summary>
    Public Function ChequearCadenaVacia(ByVal Valor As String)
        If Valor = "" Then
            Return DBNull.Value
        Else
            Return CInt(Valor)
        End If
    End Function

    ''' <summary>
    ''' The reverse of ChequearCadenaVacia for reading: DBNull becomes "", and any other value,
    ''' Nothing included, is returned unchanged.
    ''' </summary>
    Public Function ChequearNull(ByVal Valor As Object)
        If IsDBNull(Valor) Then
            Return ""
        Else
            Return Valor
        End If
    End Function

    ''' <summary>
    ''' Switches the database to the SIMPLE recovery model and backs it up in one batch, with no
    ''' timeout. Single quotes in the path are doubled so it stays inside the string literal. The
    ''' database name goes in as given.
    ''' </summary>
    Public Sub HacerBackup(ByVal NombreBaseDeDatos As String, ByVal Path As String)
        EjecutarQuerySinTimeout("ALTER database " & NombreBaseDeDatos & " SET RECOVERY SIMPLE " & _
                      "backup database " & NombreBaseDeDatos & " TO DISK = '" & Replace(Path, "'", "''") & "'")
    End Sub

    ''' <summary>
    ''' Assumes the backup's logical data and log file names are the source name and the source name
    ''' plus "_log". Both files are placed by appending the destination name directly to
    ''' PathDestinoMdf, so that path must end in a separator. For "D:\Data\" and "Ventas2" the files
    ''' are D:\Data\Ventas2.mdf and D:\Data\Ventas2_log.ldf. This runs under the default 30-second
    ''' timeout.
    ''' </summary>
    Public Sub RestaurarBackup(ByVal NombreBaseDeDatosOrigen As String, ByVal NombreBaseDeDatosDestino As String, ByVal PathArchivoBackUp As String, ByVal PathDestinoMdf As String)
        EjecutarQuery("RESTORE DATABASE " & NombreBaseDeDatosDestino & " FROM DISK = '" & Replace(PathArchivoBackUp, "'", "''") & "' " & _
                   "With MOVE '" & Replace(NombreBaseDeDatosOrigen, "'", "''") & "' TO '" & Replace(PathDestinoMdf, "'", "''") & Replace(NombreBaseDeDatosDestino, "'", "''") & ".mdf', " & _
                   "MOVE '" & Replace(NombreBaseDeDatosOrigen, "'", "''") & "_log' TO '" & Replace(PathDestinoMdf, "'", "''") & Replace(NombreBaseDeDatosDestino, "'", "''") & "_log.ldf'")
    End Sub

    ''' <summary>
    ''' Works only on the first table. Null strings become "", and every other null column is given
    ''' 0. When the column type rejects 0, the assignment throws and the cell stays DBNull.
    ''' </summary>
    Private Sub SacarNulosDataSet(ByRef DataSet1 As DataSet)
        Dim DR As DataRow
        Dim DC As DataColumn

        If DataSet1.Tables.Count > 0 Then

            For Each DR In DataSet1.Tables(0).Rows
                For Each DC In DataSet1.Tables(0).Columns
                    If IsDBNull(DR(DC)) Then
                        If DC.DataType.ToString = "System.String" Then
                            DR(DC) = ""
                        Else
                            Try

                                DR(DC) = 0
                            Catch ex As Exception
                                'NO FUNCIONA EL DBNull.Value CON FORMATOS FECHAS
                            End Try

                        End If

                    End If
                Next
            Next

        End If
    End Sub

    ''' <summary>
    ''' Crea una tabla con la columna ID identity primary key
    ''' </summary>
    ''' <param name="NombreTabla">Nombre de la tabla nueva</param>
    Public Sub CrearTabla(ByVal NombreTabla As String)
        ' The table starts with only an identity ID column, counting 1, 2, 3 and so on.
        ' EliminarDuplicados deletes rows by this ID column.
        EjecutarQuery("CREATE TABLE " & NombreTabla & "(ID int NOT NULL IDENTITY(1,1) Primary Key)")
    End Sub

    Public Function ExisteTabla(ByVal NombreTabla As String) As Boolean
        ' Counts only base tables, not views. The name is matched without a schema, so a table
        ' with that name in any schema returns True.
        EjecutarQuery("SELECT TABLE_NAME FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_TYPE = 'BASE TABLE' and TABLE_NAME = '" & Replace(NombreTabla, "'", "''") & "'")
        If DataSet.Tables(0).Rows.Count = 0 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Crea una columna en una tabla
    ''' </summary>
    ''' <param name="NombreTabla">Nombre de la tabla</param>
    ''' <param name="NombreColumna">Nombre de la columna</param>
    ''' <param name="TipoDato">Tipo de dato de la columna</param>
    ''' <param name="Timeout">Si timeout se va a controlar</param>
    Public Sub CrearColumna(ByVal NombreTabla As String, ByVal NombreColumna As String, ByVal TipoDato As String, ByVal Timeout As Boolean)
        ' The column name is bracketed and the table name is not. TipoDato is raw SQL such as
        ' "nvarchar(50)". Timeout True keeps the default timeout, and False removes the limit.
        Dim Query As String = "ALTER TABLE " & NombreTabla & " ADD [" & NombreColumna & "] " & TipoDato
        If Timeout Then
            EjecutarQuery(Query)
        Else
            EjecutarQuerySinTimeout(Query)
        End If
    End Sub

    Public Function ExisteColumna(ByVal NombreTabla As String, ByVal NombreColumna As String) As Boolean
        ' INFORMATION_SCHEMA.COLUMNS also lists view columns, so a view with this name and column
        ' also returns True.
        EjecutarQuery("SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = N'" & Replace(NombreTabla, "'", "''") & "' and COLUMN_NAME = '" & Replace(NombreColumna, "'", "''") & "'")
        If DataSet.Tables(0).Rows.Count = 0 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Devuelve un objeto TipoColumna que contiene las caracteristicas de una columna. Si la tabla/columna no existe, devuelve nothing
    ''' </summary>
    Public Function ObtenerTipoColumna(ByVal NombreTabla As String, _
                                       ByVal NombreColumna As String) As TipoColumna

        EjecutarQuery("SELECT DATA_TYPE,CHARACTER_MAXIMUM_LENGTH,NUMERIC_PRECISION,NUMERIC_SCALE FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = N'" & Replace(NombreTabla, "'", "''") & "' and COLUMN_NAME = '" & Replace(NombreColumna, "'", "''") & "'")
        ' Nulls are replaced before the fields are read. For an int column, the null
        ' CHARACTER_MAXIMUM_LENGTH becomes 0, while SQL Server reports -1 for the (max) types.
        SacarNulosDataSet(DataSet)

        ' No matching column gives Nothing. Callers that use the result directly fail on an
        ' unknown column.
        If DataSet.Tables(0).Rows.Count = 0 Then Return Nothing

        Dim TipoColumnaCorrecto As New TipoColumna
        TipoColumnaCorrecto.TipoDato = DataSet.Tables(0).Rows(0).Item("DATA_TYPE")
        TipoColumnaCorrecto.TamañoMaximo = DataSet.Tables(0).Rows(0).Item("CHARACTER_MAXIMUM_LENGTH")
        TipoColumnaCorrecto.PrecisionNumerica = DataSet.Tables(0).Rows(0).Item("NUMERIC_PRECISION")
        TipoColumnaCorrecto.EscalaNumerica = DataSet.Tables(0).Rows(0).Item("NUMERIC_SCALE")
        Return TipoColumnaCorrecto
    End Function

    ''' <summary>
    ''' Cambia el tipo de dato de una columna
    ''' </summary>
    ''' <param name="NombreTabla">Nombre de la tabla</param>
    ''' <param name="NombreColumna">Nombre de la columna</param>
    ''' <param name="NuevoTipo">Nuevo tipo de la columna</param>
    ''' <param name="Timeout">Se va a controlar timeout</param>
    Public Sub CambiarTipoColumna(ByVal NombreTabla As String, ByVal NombreColumna As String, _
                                  ByVal NuevoTipo As String, ByVal Timeout As Boolean)
        ' Passes NuevoTipo straight into ALTER COLUMN. Conversions SQL Server cannot make raise an
        ' error from the query.
        Dim Query As String = "ALTER TABLE " & NombreTabla & " ALTER COLUMN [" & NombreColumna & "] " & NuevoTipo
        If Timeout Then
            EjecutarQuery(Query)
        Else
            EjecutarQuerySinTimeout(Query)
        End If
    End Sub

    Public Sub CrearIndiceNonClustered(ByVal NombreTabla As String, ByVal NombreColumna As String, ByVal Timeout As Boolean)
        ' The index is named IX_ plus the column and created in the dbo schema. For table Ventas
        ' and column Fecha it runs CREATE NONCLUSTERED INDEX [IX_Fecha] ON [dbo].[Ventas]([Fecha]
        ' ASC).
        Dim Query As String = "CREATE NONCLUSTERED INDEX [IX_" & NombreColumna & "] ON [dbo].[" & _
                                    NombreTabla & "]([" & NombreColumna & "] ASC)"
        If Timeout Then
            EjecutarQuery(Query)
        Else
            EjecutarQuerySinTimeout(Query)
        End If
    End Sub

    Public Function ExisteIndice(ByVal NombreTabla As String, ByVal NombreIndice As String) As Boolean
        ' Finds the table's object_id through a scalar subquery on sys.objects by name. If several
        ' objects share that name, SQL Server raises an error instead of returning a result.
        EjecutarQuery("select * from sys.indexes where name = '" & Replace(NombreIndice, "'", "''") & "' and object_id = (select object_id from sys.objects where name = '" & Replace(NombreTabla, "'", "''") & "')")
        If (DataSet.Tables(0).Rows.Count > 0) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Elimina todos los indices (menos el de la pk) de una tabla
    ''' </summary>
    ''' <param name="NombreTabla">Nombre de la tabla</param>
    Public Sub EliminarIndicesTabla(ByVal NombreTabla As String)
        ' Picks every named index except the primary key. Heaps show up in sys.indexes with a null
        ' name, so they are skipped.
        EjecutarQuerySinTimeout("select * from sys.indexes where object_id = (select object_id from sys.objects where name = '" & Replace(NombreTabla, "'", "''") & "') and is_primary_key = 0 and name is not null")
        ' With evaluates DataSet.Tables(0) once. The loop keeps walking this table even though
        ' each EliminarIndice call replaces DataSet.
        With DataSet.Tables(0)
            If .Rows.Count > 0 Then
                For Each E As DataRow In .Rows
                    EliminarIndice(NombreTabla, E("name"))
                Next
            End If
        End With
    End Sub

    Public Sub EliminarIndice(ByVal NombreTabla As String, ByVal NombreIndice As String)
        ' The index name is bracketed, while the table name is inserted as given.
        EjecutarQuerySinTimeout("DROP INDEX [" & NombreIndice & "] ON " & NombreTabla)
    End Sub

    ''' <summary>
    ''' Elimina una tabla
    ''' </summary>
    ''' <param name="NombreTabla">Nombre de la tabla</param>
    ''' <param name="Timeout">Se va a controlar timeout</param>
    Public Sub EliminarTabla(ByVal NombreTabla As String, ByVal Timeout As Boolean)
        Dim Query As String = "drop table " & NombreTabla
        If Timeout Then
            EjecutarQuery(Query)
        Else
            EjecutarQuerySinTimeout(Query)
        End If
    End Sub

    Public Function ObtenerClavePrimaria(ByVal NombreTabla As String) As String
        ' Returns the constraint name from the first row, or "" when the table has no primary key.
        ' EliminarClavePrimaria relies on that "".
        EjecutarQuery("select CONSTRAINT_NAME from information_schema.table_constraints where constraint_type = 'Primary Key' and table_name = '" & Replace(NombreTabla, "'", "''") & "'")
        If (DataSet.Tables(0).Rows.Count > 0) Then
            Return DataSet.Tables(0).Rows(0)(0)
        Else
            Return ""
        End If
    End Function

    Public Function TieneClavePrimaria(ByVal NombreTabla As String) As Boolean
        ' Runs the same lookup as ObtenerClavePrimaria but returns only whether a row came back.
        EjecutarQuery("select CONSTRAINT_NAME from information_schema.table_constraints where constraint_type = 'Primary Key' and table_name = '" & Replace(NombreTabla, "'", "''") & "'")
        If (DataSet.Tables(0).Rows.Count > 0) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Borra la clave primaria de existir
    ''' </summary>
    Public Sub EliminarClavePrimaria(ByVal NombreTabla As String, ByVal Timeout As Boolean)
        ' The constraint name must be known before it can be dropped. When there is no primary
        ' key, the method does nothing.
        Dim NombreCp = ObtenerClavePrimaria(NombreTabla)
        If NombreCp <> "" Then
            Dim Query As String = "ALTER TABLE " & NombreTabla & _
                                  " DROP CONSTRAINT " & NombreCp
            If Timeout Then
                EjecutarQuery(Query)
            Else
                EjecutarQuerySinTimeout(Query)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Elimina todos los registros que están duplicados en una tabla a través
    ''' de las columnas que se le especifiquen
    ''' (Truco para clave primaria de una tabla grande)
    ''' </summary>
    ''' <param name="NombreTabla">Tabla a eliminar los duplicados</param>
    ''' <param name="Primary">Lista de columnas a tomar en cuenta</param>
    Public Sub EliminarDuplicados(ByVal NombreTabla As String, ByVal Primary As List(Of String))
        ' Joins the column names with commas, so ["C1","C2"] gives "C1,C2" for both SELECT and
        ' GROUP BY.
        Dim ColumnasSeparadoporComa As String = ""
        For Each C As String In Primary
            If ColumnasSeparadoporComa = "" Then
                ColumnasSeparadoporComa = C
            Else
                ColumnasSeparadoporComa &= "," & C
            End If
        Next
        'Saca todos los registros duplicados para una tabla en base a las
        'columnas especificadas. Si hay 2 registros identicos en las columnas
        'especifficadas, entonces hay 2 registros duplicados a borrar
        EjecutarQuerySinTimeout("Select " & ColumnasSeparadoporComa & ",count(*) as Cantidad from " & NombreTabla & _
                                " group by " & ColumnasSeparadoporComa & _
                                " having count(*) > 1")
        ' This With keeps the grouped result alive while the inner ObtenerTipoColumna, select and
        ' delete calls keep replacing DataSet.
        With DataSet.Tables(0)
            ' Para cada duplicado
            For Each FilaDuplicada As DataRow In .Rows
                ' Tengo que buscar todos los registros id de la tabla en donde
                ' se hayan repetido unicamente las columnas que son clave primaria, exceptuando
                ' claro, el primer registro. Sea tabla 'A' con clave primaria C1 y C2 (y C3 no primaria)
                ' con los siguientes registros:
                'C1   C2  C3
                '1    A   X
                '2    A   X
                '2    A   A
                'Tendria 2 registros con duplicidad con respecto a las claves configuradas: C1 y C2. 
                'Entonces: Primero saco el registro Id de todos los duplicados exceptuando el primero,
                'por ejemplo los id 1 y 2 para el anterior ejemplo. Posteriormente busco los registros
                'que tengan duplicada la clave primaria especificada por las columnas c1 y c2, exceptuando
                'el registro 1
                Dim CondicionWhereNoIgualAlPrimerRegistro As String = ""
                For Each Columna As DataColumn In .Columns
                    If Columna.ColumnName <> "Cantidad" Then
                        ' Each column's type is looked up with its own query, once per duplicate
                        ' group. A column that does not exist gives Nothing here, and reading
                        ' Tipo.TipoDato then throws.
                        Dim Tipo As TipoColumna = Me.ObtenerTipoColumna(NombreTabla, Columna.ColumnName)
                        If CondicionWhereNoIgualAlPrimerRegistro <> "" Then
                            CondicionWhereNoIgualAlPrimerRegistro &= " and "
                        End If
                        ' Only int and decimal values go in unquoted. All others are quoted with
                        ' doubled single quotes. For a group with C1=2 and C2=A the condition
                        ' becomes "C1 = 2 and C2 = 'A'".
                        If Tipo.TipoDato = "int" Or Tipo.TipoDato = "decimal" Then
                            CondicionWhereNoIgualAlPrimerRegistro += Columna.ColumnName & " = " & FilaDuplicada(Columna.ColumnName)
                        Else
                            CondicionWhereNoIgualAlPrimerRegistro += Columna.ColumnName & " = '" & Replace(FilaDuplicada(Columna.ColumnName) & "", "'", "''") & "'"
                        End If
                    End If
                Next
                If CondicionWhereNoIgualAlPrimerRegistro <> "" Then
                    CondicionWhereNoIgualAlPrimerRegistro = " where " & CondicionWhereNoIgualAlPrimerRegistro
                End If
                ' Loads every row of the group. The query has no ORDER BY, so the row that
                ' survives is whichever one the server returns first.
                EjecutarQuery("select * from " & NombreTabla & " " & CondicionWhereNoIgualAlPrimerRegistro)
                With DataSet.Tables(0)
                    Dim Primero As Boolean = True
                    For Each Registro As Object In .Rows
                        If Primero Then
                            Primero = False
                        Else
                            ' Each extra row is deleted by its ID in a separate statement, so the
                            ' table needs the ID column that CrearTabla creates.
                            EjecutarQuery("delete from " & NombreTabla & " where ID = " & Registro("ID"))
                        End If
                    Next
                End With
            Next
        End With
    End Sub

    ''' <summary>
    ''' Crea clave primaria para una tabla. Si ya existe, la borra, y crea una
    ''' nueva con los nuevos parametros
    ''' </summary>
    Sub CrearClavePrimaria(ByVal NombreTabla As String, ByVal Columnas As List(Of String), ByVal Timeout As Boolean)
        ' The existing key is dropped first, because the columns are altered below and the key is
        ' rebuilt under a fixed name.
        EliminarClavePrimaria(NombreTabla, False) '1) Borrar lo que existe
        ' 2) Crear primary
        Dim Primarias As String = ""
        For Each A As String In Columnas
            ' ALTER COLUMN ... NOT NULL fails while nulls remain, so nulls are set to 0 first. A
            ' primary key needs NOT NULL columns.
            EjecutarQuerySinTimeout("update " & NombreTabla & " set " & A & " = 0 where " & A & " is null")
            ' The column type text comes from TipoColumna.ToString, so the column keeps its type
            ' and only gains NOT NULL.
            EjecutarQuerySinTimeout("ALTER TABLE " & NombreTabla & " ALTER COLUMN " & A & " " & Me.ObtenerTipoColumna(NombreTabla, A).ToString & " NOT NULL")
            If Primarias = "" Then
                Primarias = A
            Else
                Primarias &= "," & A
            End If
        Next

        'Borrar duplicados
        EliminarDuplicados(NombreTabla, Columnas)
        ' Duplicates were removed just above, because ADD PRIMARY KEY fails on repeated keys. The
        ' constraint is named pk_ plus the table, so Ventas gets pk_Ventas.
        Dim Query As String = "ALTER TABLE " & NombreTabla & _
                              " ADD CONSTRAINT pk_" & NombreTabla & _
                              " PRIMARY KEY (" & Primarias & ")"
        If Timeout Then
            EjecutarQuery(Query)
        Else
            EjecutarQuerySinTimeout(Query)
        End If
    End Sub

    ''' <summary>
    ''' With no As clause, this returns a boxed Boolean as Object.
    ''' </summary>
    Public Function ExisteVista(ByVal NombreVista As String)
        EjecutarQuery("Select * from sys.objects where type_desc = 'VIEW' and name = '" & Replace(NombreVista, "'", "''") & "'")
        If DataSet.Tables(0).Rows.Count > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Sub EliminarVista(ByVal NombreVista As String)
        If ExisteVista(NombreVista) Then
            EjecutarQuery("drop view " & NombreVista)
        End If
    End Sub

    Public Sub EliminarVistas()
        ' For Each reads the Rows collection once at the start. Each EliminarVista call runs
        ' ExisteVista and the drop, which replace DataSet, but the loop still walks this first
        ' result.
        EjecutarQuery("Select * from sys.objects where type_desc = 'VIEW'")
        If DataSet.Tables(0).Rows.Count > 0 Then
            For Each D As DataRow In DataSet.Tables(0).Rows
                EliminarVista(D("name").ToString)
            Next
        End If
    End Sub

    Public Function ObtenerTablas() As List(Of String)
        ' INFORMATION_SCHEMA.TABLES also lists views, and the names are returned without a schema.
        EjecutarQuery("select table_name from INFORMATION_SCHEMA.TABLES")
        Dim R As New List(Of String)
        For Each N As DataRow In DataSet.Tables(0).Rows
            R.Add(N(0).ToString)
        Next
        Return R
    End Function

    ''' <summary>
    ''' Holds one stored procedure parameter until LlamarStoredProcedure copies it into a
    ''' SqlParameter.
    ''' </summary>
    Public Class clsParametro


        Private c_Nombre As String
        ''' <summary>
        ''' Nombre del parametro
        ''' </summary>
        Public Property Nombre() As String
            Get
                Return c_Nombre
            End Get
            Set(value As String)
                c_Nombre = value
            End Set
        End Property

        Private c_Valor As Object
        ''' <summary>
        ''' Valor del parametro
        ''' </summary>
        Public Property Valor() As Object
            Get
                Return c_Valor
            End Get
            Set(value As Object)
                c_Valor = value
            End Set
        End Property

        ''' <summary>
        ''' Nullable, so that "no type given" (Nothing) is different from any SqlDbType value.
        ''' LlamarStoredProcedure sets the type only when HasValue is true.
        ''' </summary>
        Private c_Tipo As SqlDbType?
        ''' <summary>
        ''' Tipo de dato del parametro
        ''' </summary>
        Public Property Tipo() As SqlDbType?
            Get
                Return c_Tipo
            End Get
            Set(value As SqlDbType?)
                c_Tipo = value
            End Set
        End Property

        Private c_Direccion As ParameterDirection
        ''' <summary>
        ''' Direccion del parametro
        ''' </summary>
        Public Property Direccion() As ParameterDirection
            Get
                Return c_Direccion
            End Get
            Set(value As ParameterDirection)
                c_Direccion = value
            End Set
        End Property
    End Class

End Class
