// Part of the SQL Server stand-in (see Program.cs): one client connection, from pre-login to the
// last request, with its own MariaDB connection.
using System;
using System.Collections.Generic;
using System.Data;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Net.Sockets;
using System.Text;
using System.Text.RegularExpressions;
using MySqlConnector;

namespace SqlServer
{
    /// <summary>
    /// Serves one client connection: it reads each whole TDS message and answers pre-login, log-in,
    /// SQL batches, RPC calls and attention in turn, running the SQL on a MariaDB connection opened
    /// at log-in, which it disposes along with the socket when the client leaves.
    /// </summary>
    sealed class Conexion
    {
        const byte PreLogin = 0x12, Login7 = 0x10, LoteSql = 0x01, Rpc = 0x03, Atencion = 0x06, Respuesta = 0x04;
        const byte Done = 0xFD, DoneProc = 0xFE, DoneInProc = 0xFF;
        const ushort DoneMas = 0x01, DoneError = 0x02, DoneCuenta = 0x10, DoneAtencion = 0x20;

        private readonly TcpClient cliente;
        private readonly NetworkStream red;
        private readonly string usuario, clave;
        private readonly MySqlConnectionStringBuilder mariaDb;
        private MySqlConnection baseDeDatos;
        private int tamañoPaquete = 4096;

        public Conexion(TcpClient cliente, string usuario, string clave, string mariaDb)
        {
            this.cliente = cliente;
            red = cliente.GetStream();
            this.usuario = usuario;
            this.clave = clave;
            this.mariaDb = new MySqlConnectionStringBuilder(mariaDb) { AllowUserVariables = true };
        }

        public void Atender()
        {
            try
            {
                for (byte tipo; LeerMensaje(out tipo) is byte[] mensaje;)
                {
                    if (tipo == PreLogin)
                        ResponderPreLogin();
                    else if (tipo == Login7)
                    {
                        if (!IniciarSesion(mensaje))
                            return;
                    }
                    else if (tipo == LoteSql)
                        EjecutarLote(mensaje);
                    else if (tipo == Rpc)
                        LlamarProcedimiento(mensaje);
                    else if (tipo == Atencion)
                        Enviar(w => FinDe(w, Done, DoneAtencion, 0, 0));
                    else
                        Enviar(w => Error(w, 40000, "The stand-in does not take TDS message type 0x" + tipo.ToString("X2") + "."));
                }
            }
            catch (IOException)
            {
            }
            finally
            {
                baseDeDatos?.Dispose();
                cliente.Close();
            }
        }

        private byte[] LeerMensaje(out byte tipo)
        {
            MemoryStream mensaje = new MemoryStream();
            byte[] encabezado = new byte[8];
            tipo = 0;
            do
            {
                if (!LeerTodo(encabezado))
                    return null;
                tipo = encabezado[0];
                byte[] datos = new byte[(encabezado[2] << 8 | encabezado[3]) - 8];
                if (!LeerTodo(datos))
                    return null;
                mensaje.Write(datos, 0, datos.Length);
            }
            while ((encabezado[1] & 0x01) == 0);
            return mensaje.ToArray();
        }

        private bool LeerTodo(byte[] destino)
        {
            for (int leidos = 0, n; leidos < destino.Length; leidos += n)
                if ((n = red.Read(destino, leidos, destino.Length - leidos)) == 0)
                    return false;
            return true;
        }

        /// <summary>
        /// Sends one response, in packets of the size agreed at log-in.
        /// </summary>
        private void Enviar(Action<BinaryWriter> tokens)
        {
            MemoryStream datos = new MemoryStream();
            tokens(new BinaryWriter(datos));
            byte[] todo = datos.ToArray();
            byte numero = 1;
            int porPaquete = tamañoPaquete - 8;
            for (int desde = 0; desde == 0 || desde < todo.Length; desde += porPaquete)
            {
                int largo = Math.Min(porPaquete, todo.Length - desde);
                bool ultimo = desde + largo >= todo.Length;
                byte[] paquete = new byte[largo + 8];
                paquete[0] = Respuesta;
                paquete[1] = (byte)(ultimo ? 0x01 : 0x00);
                paquete[2] = (byte)(paquete.Length >> 8);
                paquete[3] = (byte)paquete.Length;
                paquete[6] = numero++;
                Array.Copy(todo, desde, paquete, 8, largo);
                red.Write(paquete, 0, paquete.Length);
            }
        }

        /// <summary>
        /// Version 16.0, and no encryption: the log-in that follows comes in the clear.
        /// </summary>
        private void ResponderPreLogin()
        {
            Enviar(w =>
            {
                byte[][] opciones = { new byte[] { 16, 0, 0x03, 0xE8, 0, 0 }, new byte[] { 0x02 }, new byte[] { 0 }, new byte[] { 0 } };
                byte[] tokens = { 0x00, 0x01, 0x02, 0x04 };
                int lugar = opciones.Length * 5 + 1;
                for (int i = 0; i < opciones.Length; lugar += opciones[i].Length, i++)
                {
                    w.Write(tokens[i]);
                    w.Write((byte)(lugar >> 8));
                    w.Write((byte)lugar);
                    w.Write((byte)0);
                    w.Write((byte)opciones[i].Length);
                }
                w.Write((byte)0xFF);
                foreach (byte[] opcion in opciones)
                    w.Write(opcion);
            });
        }

        private static string Texto(byte[] mensaje, int lugar)
        {
            return Encoding.Unicode.GetString(mensaje, BitConverter.ToUInt16(mensaje, lugar), BitConverter.ToUInt16(mensaje, lugar + 2) * 2);
        }

        /// <summary>
        /// SQL log-in with the user and password given at start; a wrong one is refused with SQL
        /// Server's error 18456.
        /// </summary>
        private bool IniciarSesion(byte[] mensaje)
        {
            string nombre = Texto(mensaje, 40);
            byte[] cifrada = Encoding.Unicode.GetBytes(Texto(mensaje, 44));
            string contraseña = Encoding.Unicode.GetString(cifrada.Select(b => (byte)((b ^ 0xA5) << 4 & 0xF0 | (b ^ 0xA5) >> 4)).ToArray());
            string catalogo = Texto(mensaje, 68);
            if (catalogo == "")
                catalogo = "master";
            // Only the one user and password given at start are accepted, where SQL Server checks
            // its own logins.
            if (nombre != usuario || contraseña != clave)
            {
                Enviar(w => Error(w, 18456, "Login failed for user '" + nombre + "'.", 14));
                return false;
            }
            try
            {
                using (MySqlConnection servidor = new MySqlConnection(mariaDb.ConnectionString))
                {
                    servidor.Open();
                    new MySqlCommand("CREATE DATABASE IF NOT EXISTS `" + catalogo.Replace("`", "``") + "`", servidor).ExecuteNonQuery();
                }
                baseDeDatos = new MySqlConnection(new MySqlConnectionStringBuilder(mariaDb.ConnectionString) { Database = catalogo }.ConnectionString);
                baseDeDatos.Open();
            }
            catch (MySqlException ex)
            {
                Enviar(w => Error(w, 4060, "Cannot open database \"" + catalogo + "\" requested by the login. " + ex.Message, 11));
                return false;
            }
            int pedido = BitConverter.ToInt32(mensaje, 8);
            Enviar(w =>
            {
                CambioDeEntorno(w, 1, Cadena(catalogo), Cadena("master"));
                CambioDeEntorno(w, 7, new[] { (byte)5 }.Concat(TipoTds.Intercalacion).ToArray(), new byte[] { 0 });
                byte[] programa = Cadena("Microsoft SQL Server");
                w.Write((byte)0xAD);
                w.Write((ushort)(1 + 4 + programa.Length + 4));
                w.Write((byte)1);
                w.Write(new byte[] { 0x74, 0x00, 0x00, 0x04 });
                w.Write(programa);
                w.Write(new byte[] { 16, 0, 0x03, 0xE8 });
                CambioDeEntorno(w, 4, Cadena(pedido.ToString()), Cadena("4096"));
                FinDe(w, Done, 0, 0, 0);
            });
            tamañoPaquete = pedido;
            return true;
        }

        /// <summary>
        /// B_VARCHAR: the length in characters, then the text in UTF-16.
        /// </summary>
        private static byte[] Cadena(string texto)
        {
            return new[] { (byte)texto.Length }.Concat(Encoding.Unicode.GetBytes(texto)).ToArray();
        }

        private static void CambioDeEntorno(BinaryWriter w, byte tipo, byte[] nuevo, byte[] anterior)
        {
            w.Write((byte)0xE3);
            w.Write((ushort)(1 + nuevo.Length + anterior.Length));
            w.Write(tipo);
            w.Write(nuevo);
            w.Write(anterior);
        }

        private static void FinDe(BinaryWriter w, byte token, ushort estado, ushort comando, long filas)
        {
            w.Write(token);
            w.Write(estado);
            w.Write(comando);
            w.Write(filas);
        }

        /// <summary>
        /// An ERROR token and the DONE that ends the request, which SqlClient raises as SqlException.
        /// </summary>
        private static void Error(BinaryWriter w, int numero, string mensaje, byte clase = 16, byte token = Done)
        {
            byte[] texto = Encoding.Unicode.GetBytes(mensaje);
            byte[] servidor = Cadena("SqlServerStandIn");
            w.Write((byte)0xAA);
            w.Write((ushort)(4 + 1 + 1 + 2 + texto.Length + servidor.Length + 1 + 4));
            w.Write(numero);
            w.Write((byte)1);
            w.Write(clase);
            w.Write((ushort)mensaje.Length);
            w.Write(texto);
            w.Write(servidor);
            w.Write((byte)0);
            // The line number is always 1, where SQL Server gives the line of the failing
            // statement in the batch.
            w.Write(1);
            FinDe(w, token, DoneError, 0, 0);
        }

        private void EjecutarLote(byte[] mensaje)
        {
            int encabezados = BitConverter.ToInt32(mensaje, 0);
            string sql = Encoding.Unicode.GetString(mensaje, encabezados, mensaje.Length - encabezados);
            Enviar(w =>
            {
                try
                {
                    Match m;
                    if ((m = Traduccion.Backup.Match(sql)).Success)
                        Herramienta("mariadb-dump", new[] { "--routines", "--result-file=" + Ruta(m), Traduccion.Nombre(m.Groups["base"].Value) }, null);
                    else if ((m = Traduccion.Restore.Match(sql)).Success)
                    {
                        string destino = Traduccion.Nombre(m.Groups["base"].Value);
                        // RESTORE always makes a new database here and fails if one of that name
                        // exists, where SQL Server can restore over an existing database.
                        new MySqlCommand("CREATE DATABASE `" + destino.Replace("`", "``") + "`", baseDeDatos).ExecuteNonQuery();
                        Herramienta("mariadb", new[] { destino }, Ruta(m));
                    }
                    else if (!Traduccion.Recuperacion.IsMatch(sql))
                    {
                        Ejecutar(w, new MySqlCommand(EliminarClavePrimaria(sql) ?? Traduccion.Traducir(sql), baseDeDatos), Done);
                        return;
                    }
                    // A statement that Traduccion.Recuperacion matches runs nothing on MariaDB and
                    // gets only this DONE.
                    FinDe(w, Done, 0, 0, 0);
                }
                catch (Exception ex) when (ex is MySqlException || ex is InvalidOperationException)
                {
                    // The error number is MariaDB's, not SQL Server's, so code that tests
                    // SqlException.Number for SQL Server's numbers sees other values.
                    Error(w, (ex as MySqlException)?.Number ?? 50000, ex.Message);
                }
            });
        }

        private static string Ruta(Match m)
        {
            return m.Groups["ruta"].Value.Replace("''", "'");
        }

        /// <summary>
        /// Runs MariaDB's own client tools on the backup file, as BACKUP and RESTORE do.
        /// </summary>
        private void Herramienta(string programa, string[] argumentos, string entrada)
        {
            ProcessStartInfo inicio = new ProcessStartInfo(programa) { RedirectStandardInput = true, RedirectStandardError = true };
            foreach (string argumento in new[] { "--no-defaults", "--host=" + mariaDb.Server, "--port=" + mariaDb.Port, "--user=" + mariaDb.UserID, "--password=" + mariaDb.Password }.Concat(argumentos))
                inicio.ArgumentList.Add(argumento);
            using (Process proceso = Process.Start(inicio))
            {
                if (entrada != null)
                    using (FileStream archivo = File.OpenRead(entrada))
                        archivo.CopyTo(proceso.StandardInput.BaseStream);
                proceso.StandardInput.Close();
                string error = proceso.StandardError.ReadToEnd();
                proceso.WaitForExit();
                if (proceso.ExitCode != 0)
                    throw new InvalidOperationException(programa + ": " + error);
            }
        }

        /// <summary>
        /// SQL Server drops a primary key by its constraint's name; MariaDB names it PRIMARY and
        /// keeps an AUTO_INCREMENT column (an IDENTITY) only while some key holds it.
        /// </summary>
        private string EliminarClavePrimaria(string sql)
        {
            Match m = Traduccion.EliminarRestriccion.Match(sql);
            if (!m.Success || !string.Equals(Traduccion.Nombre(m.Groups["nombre"].Value), "PRIMARY", StringComparison.OrdinalIgnoreCase))
                return null;
            string tabla = Traduccion.Nombre(m.Groups["tabla"].Value);
            MySqlCommand identidad = new MySqlCommand("SELECT c.COLUMN_NAME FROM information_schema.COLUMNS c WHERE c.TABLE_SCHEMA = DATABASE() AND c.TABLE_NAME = @tabla " +
                "AND c.EXTRA LIKE '%auto_increment%' AND NOT EXISTS (SELECT 1 FROM information_schema.STATISTICS s WHERE s.TABLE_SCHEMA = c.TABLE_SCHEMA " +
                "AND s.TABLE_NAME = c.TABLE_NAME AND s.COLUMN_NAME = c.COLUMN_NAME AND s.INDEX_NAME <> 'PRIMARY' AND s.SEQ_IN_INDEX = 1)", baseDeDatos);
            identidad.Parameters.AddWithValue("@tabla", tabla);
            string columna = identidad.ExecuteScalar() as string;
            return "ALTER TABLE `" + tabla + "` " + (columna == null ? "" : "ADD INDEX (`" + columna + "`), ") + "DROP PRIMARY KEY";
        }

        /// <summary>
        /// Sends each result set with its column types, then the count of rows the statements
        /// changed.
        /// </summary>
        private static void Ejecutar(BinaryWriter w, MySqlCommand comando, byte fin)
        {
            using (MySqlDataReader lector = comando.ExecuteReader())
            {
                do
                {
                    if (lector.FieldCount == 0)
                        continue;
                    var columnas = lector.GetColumnSchema();
                    TipoTds[] tipos = columnas.Select(c => TipoTds.Para(c.DataType, c.DataTypeName, c.NumericPrecision ?? 0, c.NumericScale ?? 0)).ToArray();
                    w.Write((byte)0x81);
                    w.Write((ushort)tipos.Length);
                    for (int i = 0; i < tipos.Length; i++)
                    {
                        w.Write(0);
                        // Every column is declared nullable, with user type 0, whatever MariaDB
                        // reports, unlike SQL Server, which sends each column's real nullability.
                        w.Write((ushort)0x0001);
                        tipos[i].Escribir(w);
                        w.Write(Cadena(columnas[i].ColumnName));
                    }
                    long filas = 0;
                    for (; lector.Read(); filas++)
                    {
                        w.Write((byte)0xD1);
                        for (int i = 0; i < tipos.Length; i++)
                            tipos[i].EscribirValor(w, lector.GetValue(i));
                    }
                    FinDe(w, fin == DoneProc ? DoneInProc : Done, DoneMas | DoneCuenta, 0xC1, filas);
                }
                while (lector.NextResult());
                if (fin == Done)
                    FinDe(w, Done, lector.RecordsAffected >= 0 ? DoneCuenta : (ushort)0, 0, Math.Max(lector.RecordsAffected, 0));
            }
        }

        /// <summary>
        /// An RPC call of a stored procedure by name: its result sets, then each output parameter
        /// as the client declared it.
        /// </summary>
        private void LlamarProcedimiento(byte[] mensaje)
        {
            BinaryReader r = new BinaryReader(new MemoryStream(mensaje));
            r.ReadBytes(r.ReadInt32() - 4);
            ushort largo = r.ReadUInt16();
            if (largo == 0xFFFF)
            {
                Enviar(w => Error(w, 40000, "The stand-in calls stored procedures by name only.", 16, DoneProc));
                return;
            }
            string procedimiento = Encoding.Unicode.GetString(r.ReadBytes(largo * 2));
            r.ReadUInt16();
            MySqlCommand comando = new MySqlCommand(Traduccion.Nombre(procedimiento), baseDeDatos) { CommandType = CommandType.StoredProcedure };
            List<(MySqlParameter Parametro, TipoTds Tipo, ushort Orden)> salidas = new List<(MySqlParameter, TipoTds, ushort)>();
            for (ushort orden = 0; r.BaseStream.Position < r.BaseStream.Length; orden++)
            {
                string nombre = Encoding.Unicode.GetString(r.ReadBytes(r.ReadByte() * 2));
                bool salida = (r.ReadByte() & 0x01) != 0;
                TipoTds tipo = TipoTds.Leer(r);
                MySqlParameter parametro = comando.Parameters.AddWithValue(nombre.TrimStart('@'), tipo.LeerValor(r) ?? DBNull.Value);
                if (salida)
                {
                    parametro.Direction = ParameterDirection.InputOutput;
                    salidas.Add((parametro, tipo, orden));
                }
            }
            Enviar(w =>
            {
                try
                {
                    Ejecutar(w, comando, DoneProc);
                    w.Write((byte)0x79);
                    // The return status is always 0, where SQL Server sends the procedure's RETURN
                    // value.
                    w.Write(0);
                    foreach (var salida in salidas)
                    {
                        w.Write((byte)0xAC);
                        w.Write(salida.Orden);
                        w.Write(Cadena("@" + salida.Parametro.ParameterName.TrimStart('@')));
                        w.Write((byte)0x01);
                        w.Write(0);
                        w.Write((ushort)0x0001);
                        salida.Tipo.Escribir(w);
                        salida.Tipo.EscribirValor(w, salida.Parametro.Value);
                    }
                    FinDe(w, DoneProc, 0, 0xE0, 0);
                }
                catch (MySqlException ex)
                {
                    Error(w, ex.Number, ex.Message, 16, DoneProc);
                }
            });
        }
    }
}
