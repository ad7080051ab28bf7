Imports System.Data.SqlClient
Imports System.IO
Imports Xunit

''' <summary>
''' Against the SQL Server stand-in (stubs/SqlServer) that tests/run.sh starts over MariaDB:
''' SQL_SERVIDOR is its Data Source, SQL_USUARIO and SQL_CLAVE its log-in. Each test works in a new
''' database.
''' </summary>
Public Class clsSQLTests

    Private ReadOnly Servidor As String = Environment.GetEnvironmentVariable("SQL_SERVIDOR")
    Private ReadOnly Usuario As String = Environment.GetEnvironmentVariable("SQL_USUARIO")
    Private ReadOnly Clave As String = Environment.GetEnvironmentVariable("SQL_CLAVE")
    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own name: the prefix plus
    ''' the first 12 hex digits of a dash-free ("N" format) GUID.
    ''' </summary>
    Private ReadOnly Base As String = "Pruebas" & Guid.NewGuid().ToString("N").Substring(0, 12)
    Private ReadOnly Sql As clsSQL

    ''' <summary>
    ''' The four-argument form takes server, database, user and password, the same values the first
    ''' test puts into a connection string by hand.
    ''' </summary>
    Public Sub New()
        Sql = New clsSQL(Servidor, Base, Usuario, Clave)
    End Sub

    ''' <summary>
    ''' Two rows, numbered 1 and 2 by IDENTITY: the first has every column set, the second only
    ''' Activo, so each test can check how NULLs come back.
    ''' </summary>
    Private Sub CrearClientes()
        Sql.EjecutarQuery("CREATE TABLE Clientes(ID int NOT NULL IDENTITY(1,1) Primary Key, Nombre nvarchar(50), Saldo decimal(18,2), Alta datetime, Activo bit)")
        Sql.EjecutarQuery("INSERT INTO Clientes(Nombre, Saldo, Alta, Activo) VALUES (N'Ana Núñez', 1500.75, '2026-12-15 10:30:00', 1), (NULL, NULL, NULL, 0)")
    End Sub

    <Fact>
    Public Sub New_ConectaConUsuarioOConCadenaYRechazaUnaClaveErronea()
        ' The single-argument constructor takes a whole connection string; reading back the
        ' current database name shows Initial Catalog was applied.
        Dim PorCadena As New clsSQL("Data Source=" & Servidor & ";Initial Catalog=" & Base & ";User ID=" & Usuario & ";Password=" & Clave)
        PorCadena.EjecutarQuery("SELECT DATABASE() AS Base")
        Assert.Equal(Base, PorCadena.DataSet.Tables(0).Rows(0)("Base"))

        ' 18456 is the SQL Server error number for a failed log-in, so a wrong password must
        ' surface from the constructor itself, not from a later query.
        Dim Rechazo As SqlException = Assert.Throws(Of SqlException)(Function() New clsSQL(Servidor, Base, Usuario, "equivocada"))
        Assert.Equal(18456, Rechazo.Number)
    End Sub

    <Fact>
    Public Sub EjecutarQuery_LlenaElDataSetConLosTiposDeCadaColumna()
        CrearClientes()

        ' Both the timed and untimed methods must fill DataSet.Tables(0) with typed values
        ' (Integer, String, Decimal, Date, Boolean), and DBNull where the column is NULL.
        Sql.EjecutarQuerySinTimeout("SELECT ID, Nombre, Saldo, Alta, Activo FROM Clientes ORDER BY ID")

        With Sql.DataSet.Tables(0)
            Assert.Equal(2, .Rows.Count)
            Assert.Equal(1, .Rows(0)("ID"))
            Assert.Equal("Ana Núñez", .Rows(0)("Nombre"))
            Assert.Equal(1500.75D, .Rows(0)("Saldo"))
            Assert.Equal(New Date(2026, 12, 15, 10, 30, 0), .Rows(0)("Alta"))
            Assert.Equal(True, .Rows(0)("Activo"))
            Assert.True(IsDBNull(.Rows(1)("Nombre")))
        End With
        ' A failing query must throw instead of leaving an empty result, and the object must stay
        ' usable afterwards, as the next query shows.
        Assert.Throws(Of SqlException)(Sub() Sql.EjecutarQuery("SELECT * FROM NoExiste"))
        Assert.Throws(Of SqlException)(Sub() Sql.EjecutarQuerySinTimeout("SELECT * FROM NoExiste"))
        Sql.EjecutarQuery("SELECT ID FROM Clientes")
        Assert.Equal(2, Sql.DataSet.Tables(0).Rows.Count)
    End Sub

    <Fact>
    Public Sub LlamarStoredProcedure_DevuelveFilasYSalidasConNulosComoVacioYCero()
        CrearClientes()
        Sql.EjecutarQuery("CREATE PROCEDURE BuscarClientes(IN pDesde INT, OUT pUltimo INT, OUT pNombre VARCHAR(100)) BEGIN " &
                          "SELECT ID, Nombre, Saldo FROM Clientes WHERE ID >= pDesde ORDER BY ID; " &
                          "SELECT MAX(ID), MAX(Nombre) INTO pUltimo, pNombre FROM Clientes WHERE ID >= pDesde; END")
        ' Parameters build up on the object between calls; the overload without SqlDbType adds a
        ' spare one that is removed again, so the procedure gets only the three it declares.
        Sql.AgregarParametro("@pDesde", 99, SqlDbType.Int, ParameterDirection.Input)
        Sql.AgregarParametro("@pSobrante", 1, ParameterDirection.Input)
        Sql.AgregarParametro("@pUltimo", Nothing, SqlDbType.Int, ParameterDirection.Output)
        ' SqlClient sizes a string parameter from the value it sends, and sends none for Output.
        Sql.AgregarParametro("@pNombre", New String(" "c, 100), ParameterDirection.InputOutput)
        Sql.EliminarParametro("@pSobrante")
        ' Changing the value to 1 makes both rows match, where the earlier 99 would match none.
        Sql.ModificarParametro("@pDesde", 1, SqlDbType.Int, ParameterDirection.Input)

        Sql.LlamarStoredProcedure("BuscarClientes")

        With Sql.DataSet.Tables(0)
            Assert.Equal(2, .Rows.Count)
            ' The second row's NULL name and balance come back as an empty string and 0, so
            ' LlamarStoredProcedure replaces NULLs in its result rows.
            Assert.Equal("", .Rows(1)("Nombre"))
            Assert.Equal(0D, .Rows(1)("Saldo"))
        End With
        ' Output values are read by name after the call; MAX(ID) over IDs 1 and 2 gives 2.
        Assert.Equal(2, Sql.ObtenerValorParametroOutInteger("@pUltimo"))
        Assert.Equal("Ana Núñez", Sql.ObtenerValorParametroOutString("@pNombre"))

        ' A missing procedure throws, and the parameter list stays in place for the next call.
        Assert.Throws(Of SqlException)(Sub() Sql.LlamarStoredProcedure("NoExiste"))
        Sql.ModificarParametro("@pDesde", 99, SqlDbType.Int, ParameterDirection.Input)
        Sql.LlamarStoredProcedure("BuscarClientes")

        Assert.Empty(Sql.DataSet.Tables(0).Rows)
        ' With no row at 99 or above, both MAX values are NULL, which the output readers turn into
        ' 0 and an empty string.
        Assert.Equal(0, Sql.ObtenerValorParametroOutInteger("@pUltimo"))
        Assert.Equal("", Sql.ObtenerValorParametroOutString("@pNombre"))
    End Sub

    <Fact>
    Public Sub LlamarStoredProcedure_PorListasPasaVacioComoNuloYLeeLaSalida()
        Sql.EjecutarQuery("CREATE PROCEDURE Saludar(IN pNombre VARCHAR(50), IN pApellido VARCHAR(50), OUT pConApellido VARCHAR(2)) BEGIN " &
                          "SET pConApellido = IF(pApellido IS NULL, 'No', 'Si'); SELECT CONCAT('Hola ', pNombre, IFNULL(CONCAT(' ', pApellido), '')) AS Saludo; END")
        ' Three parallel Collections matched by position: parameter name, value, and direction as
        ' the text IN or OUT.
        Dim Nombres As New Collection, Valores As New Collection, Tipos As New Collection
        For Each Parametro As String() In {New String() {"@pNombre", "Ana", "IN"}, New String() {"@pApellido", "", "IN"}, New String() {"@pConApellido", "-", "OUT"}}
            Nombres.Add(Parametro(0))
            Valores.Add(Parametro(1))
            Tipos.Add(Parametro(2))
        Next

        Assert.Throws(Of SqlException)(Sub() Sql.LlamarStoredProcedure("NoExiste", Nombres, Valores, Tipos))
        ' The empty value for pApellido must reach the procedure as NULL, so the greeting has no
        ' surname and the output reads No.
        Sql.LlamarStoredProcedure("Saludar", Nombres, Valores, Tipos)

        Assert.Equal("Hola Ana", Sql.DataSet.Tables(0).Rows(0)("Saludo"))
        Assert.Equal("No", Sql.ObtenerValorParametroOutString("@pConApellido"))
    End Sub

    <Fact>
    Public Sub CrearTablaYColumnas_ExistenConSuTipoYElTipoCambia()
        Sql.CrearTabla("Facturas")
        ' CrearTabla is expected to add an int ID column by itself, which the ID type check below
        ' relies on.
        Sql.CrearColumna("Facturas", "Numero", "varchar(20)", True)
        Sql.CrearColumna("Facturas", "Importe", "decimal(18,2)", False)

        Assert.True(Sql.ExisteTabla("Facturas"))
        Assert.False(Sql.ExisteTabla("Remitos"))
        Assert.True(Sql.ExisteColumna("Facturas", "Numero"))
        Assert.False(Sql.ExisteColumna("Facturas", "Fecha"))
        Assert.Equal("int", Sql.ObtenerTipoColumna("Facturas", "ID").ToString())
        Assert.Equal("decimal(18,2)", Sql.ObtenerTipoColumna("Facturas", "Importe").ToString())
        ' A missing column gives Nothing rather than a TipoColumna, so callers must check before
        ' calling ToString.
        Assert.Null(Sql.ObtenerTipoColumna("Facturas", "Fecha"))

        Sql.CambiarTipoColumna("Facturas", "Numero", "varchar(40)", True)

        Assert.Equal("varchar(40)", Sql.ObtenerTipoColumna("Facturas", "Numero").ToString())
    End Sub

    <Fact>
    Public Sub Indices_SeCreanExistenYSeEliminanMenosLaClavePrimaria()
        Sql.CrearTabla("Facturas")
        Sql.CrearColumna("Facturas", "Numero", "varchar(20)", True)
        Sql.CrearColumna("Facturas", "Cliente", "int", True)
        Sql.CrearIndiceNonClustered("Facturas", "Numero", True)
        Sql.CrearIndiceNonClustered("Facturas", "Cliente", False)

        ' Indexes are found by the name IX_ plus the column name.
        Assert.True(Sql.ExisteIndice("Facturas", "IX_Numero"))
        Assert.False(Sql.ExisteIndice("Facturas", "IX_Importe"))

        ' Both secondary indexes must go while the primary key stays.
        Sql.EliminarIndicesTabla("Facturas")

        Assert.False(Sql.ExisteIndice("Facturas", "IX_Numero"))
        Assert.False(Sql.ExisteIndice("Facturas", "IX_Cliente"))
        Assert.True(Sql.TieneClavePrimaria("Facturas"))
    End Sub

    <Fact>
    Public Sub CrearClavePrimaria_DejaUnaFilaPorClaveYEliminarlaPermiteRepetir()
        Sql.CrearTabla("Items")
        Sql.CrearColumna("Items", "Factura", "int", True)
        Sql.CrearColumna("Items", "Linea", "varchar(10)", True)
        ' (1,a) appears three times and one Factura is NULL, to see how CrearClavePrimaria handles
        ' repeats and nulls.
        Sql.EjecutarQuery("INSERT INTO Items(Factura, Linea) VALUES (1, 'a'), (1, 'a'), (1, 'b'), (2, 'a'), (1, 'a'), (NULL, 'c')")
        ' A freshly created table already has a primary key, so the call below must replace it.
        Assert.NotEqual("", Sql.ObtenerClavePrimaria("Items"))

        Sql.CrearClavePrimaria("Items", New List(Of String) From {"Factura", "Linea"}, True)

        Sql.EjecutarQuery("SELECT ID, Factura, Linea FROM Items ORDER BY ID")
        ' Only the first row of each (Factura, Linea) pair survives, in ID order, giving 1a, 1b,
        ' 2a; the NULL Factura comes back as 0, giving 0c. So with True, repeats are removed and
        ' NULLs filled before the key is built.
        Assert.Equal({"1a", "1b", "2a", "0c"}, Sql.DataSet.Tables(0).Rows.Cast(Of DataRow).Select(Function(F) F("Factura") & F("Linea")))
        ' The surviving first row keeps its original ID.
        Assert.Equal(1, Sql.DataSet.Tables(0).Rows(0)("ID"))
        Assert.True(Sql.TieneClavePrimaria("Items"))
        ' The key now covers Factura and Linea, so repeating (1,a) is rejected.
        Assert.Throws(Of SqlException)(Sub() Sql.EjecutarQuery("INSERT INTO Items(Factura, Linea) VALUES (1, 'a')"))

        Sql.EliminarClavePrimaria("Items", True)

        Assert.False(Sql.TieneClavePrimaria("Items"))
        ' Without a key, ObtenerClavePrimaria gives an empty string rather than Nothing, and
        ' repeats insert again.
        Assert.Equal("", Sql.ObtenerClavePrimaria("Items"))
        Sql.EjecutarQuery("INSERT INTO Items(Factura, Linea) VALUES (1, 'a')")
    End Sub

    <Fact>
    Public Sub Vistas_ExistenYSeEliminanUnaOTodas()
        CrearClientes()
        Sql.EjecutarQuery("CREATE VIEW VistaSaldos AS SELECT Nombre, Saldo FROM Clientes")
        Sql.EjecutarQuery("CREATE VIEW VistaNombres AS SELECT Nombre FROM Clientes")

        Assert.True(Sql.ExisteVista("VistaSaldos"))
        ' A table of that name does not count, so ExisteVista checks the object kind, not just the
        ' name.
        Assert.False(Sql.ExisteVista("Clientes"))
        Sql.EliminarVista("VistaSaldos")
        Assert.False(Sql.ExisteVista("VistaSaldos"))
        Assert.True(Sql.ExisteVista("VistaNombres"))
        ' Drops every view but leaves tables, as the last check shows.
        Sql.EliminarVistas()
        Assert.False(Sql.ExisteVista("VistaNombres"))
        Assert.True(Sql.ExisteTabla("Clientes"))
    End Sub

    <Fact>
    Public Sub ObtenerTablas_DevuelveLasDeLaBaseActual()
        Sql.CrearTabla("Facturas")
        Sql.CrearTabla("Remitos")

        ' No order is assumed, so the names are sorted before comparing; the fresh database holds
        ' only these two tables.
        Assert.Equal({"Facturas", "Remitos"}, Sql.ObtenerTablas().OrderBy(Function(T) T))
    End Sub

    <Fact>
    Public Sub HacerBackup_SeRestauraEnOtraBaseConLasMismasFilas()
        CrearClientes()
        ' The file name has spaces and an apostrophe, so backup and restore must quote the path
        ' they send.
        Dim Archivo As String = Path.Combine(Path.GetTempPath(), Base & " de Ana's.bak")

        Sql.HacerBackup(Base, Archivo)
        ' Restores into a new database name; the last argument is the folder on the server where
        ' the restored data files go.
        Sql.RestaurarBackup(Base, Base & "Copia", Archivo, "/var/opt/mssql/data/")

        Dim Copia As New clsSQL(Servidor, Base & "Copia", Usuario, Clave)
        Copia.EjecutarQuery("SELECT Nombre, Saldo FROM Clientes ORDER BY ID")
        Assert.Equal("Ana Núñez", Copia.DataSet.Tables(0).Rows(0)("Nombre"))
        Assert.Equal(2, Copia.DataSet.Tables(0).Rows.Count)
    End Sub

    <Fact>
    Public Sub ChequearCadenaVaciaYNull_ConviertenEntreVacioYNulo()
        ' ChequearCadenaVacia maps an empty string to DBNull for writing, and ChequearNull maps
        ' DBNull back to an empty string for reading; other values pass through.
        Assert.Equal(DBNull.Value, Sql.ChequearCadenaVacia(""))
        Assert.Equal(15, Sql.ChequearCadenaVacia("15"))
        Assert.Equal("", Sql.ChequearNull(DBNull.Value))
        Assert.Equal("x", Sql.ChequearNull("x"))
    End Sub

End Class
