/*
 * Exercises how Sistema reads the export files. Each test writes the XML rows it needs through an
 * Exportaciones instance, then asks the Sistema singleton for a Factura, Recibo or TipoFactura and
 * checks how each attribute was parsed, converted and classified. Rows are passed as raw attribute
 * text, so the tests can vary case, number formats and missing attributes. The last two tests use
 * the file system through Log and a local SMTP server through EnviarMail.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Xunit;

namespace FacturaElectronica.Tests
{
    public class SistemaTests : IDisposable
    {
        /// <summary>
        /// xUnit creates a new instance of the test class for every test, so each test writes
        /// through its own Exportaciones, and Dispose releases it once that test ends.
        /// </summary>
        private readonly Exportaciones exportaciones = new Exportaciones();

        public void Dispose()
        {
            exportaciones.Dispose();
        }

        /// <summary>
        /// Builds the attribute text of one impresion_factura.xml row in which only the client's
        /// IVA condition and the invoice letter vary. Callers can append more attributes, as the
        /// MIPYME test does.
        /// </summary>
        private static string Impresion(string condicionIVA, string letra)
        {
            return "INTERNO=\"1001\" NOMBRE_CLIENTE=\"Cliente\" CONDICIONIVA=\"" + condicionIVA + "\" DOCUMENTO_TIPO_FACTURA=\"" + letra +
                "\" DOCUMENTO_FECHA=\"2026-12-15T00:00:00\" NETO_GRAVADO_TOTAL=\"1000.00\" NETO_NO_GRAVADO_TOTAL=\"200.50\" FACTURA_TOTAL=\"1410.50\"" +
                " TOTAL_ANTICIPOS=\"300.25\" IVA_TOTAL=\"210.00\" CAE=\"74123456789012\" VENCIMIENTO_CAE=\"2026-12-25\" SUMA_GRAVAMENES=\"S\" DOCUMENTO_TIPO=\"3\"";
        }

        [Fact]
        public void ObtenerFactura_LeeCadaArchivoDeLaExportacion()
        {
            // Escribir returns the Exportaciones, so writes can be chained. Each string after the
            // file name becomes one row of that file; grvfac.xml below gets three rows and three
            // gravamenes.
            exportaciones
                .Escribir("impresion_factura.xml", Impresion("Responsable Inscripto", "A"))
                .Escribir("datfac.xml", "CPTONRO=\"1\" CPTODESC=\"Orden de compra\" CPTOVALOR=\"OC-4471\"")
                .Escribir("grvfac.xml", "GRVDESC=\"Percepción IIBB\" GRVVALOR=\"50.00\"", "grvdesc=\"ignorado\" GRVVALOR=\"1.5\"", "GRVVALOR=\"1.5E-2\"")
                .Escribir("gstfac.xml", "ID=\"1\" GSTNRO=\"1,001\" GSTDESC=\"Flete\" GSTVALOR=\"200.5\" GSTIVA=\"N\"",
                    "ID=\"2\" GSTNRO=\"2\" GSTDESC=\"Honorarios\" GSTVALOR=\"100.4567\" GSTIVA=\"S\"",
                    "ID=\"3\" GSTNRO=\"3\" GSTDESC=\"Sellado\" GSTVALOR=\"40\" GSTIVA=\"E\"")
                .Escribir("adlint.xml", "FACNRO=\"815\" FACFECHA=\"2026-11-30\" ADLDESC=\"Anticipo\" ADLVALOR=\"12.3456\" ADLVALOR_TOTAL=\"300.25\"",
                    "FACNRO=\"816\" FACFECHA=\"2026-12-01\" ADLVALOR=\"12.5\"")
                .Escribir("recibo_cabecera.xml", "INTNRO=\"2001\" INTHABER=\"1160.50\" FACFECHA=\"2026-12-15\"")
                .Escribir("recibo_detalle.xml", "CHKNRO=\"12345\" CHKBAN=\"Banco Nación\" CHKVLR=\"1160.50\"");

            Factura factura = Sistema.getInstancia.ObtenerFactura();

            Assert.Equal("1001", factura.Interno);
            // ISO dates come back as day/month/year, and a trailing time part is dropped.
            Assert.Equal("15/12/2026", factura.FechaFactura);
            Assert.Equal("25/12/2026", factura.VencimientoCAE);
            // SubTotal is NETO_GRAVADO_TOTAL plus NETO_NO_GRAVADO_TOTAL: 1000.00 + 200.50 =
            // 1200.50.
            Assert.Equal(1200.50m, factura.SubTotal);
            // SaldoFavor is FACTURA_TOTAL minus TOTAL_ANTICIPOS: 1410.50 - 300.25 = 1110.25.
            Assert.Equal(1110.25m, factura.SaldoFavor);
            Assert.True(factura.TieneGravamenes);
            // Without MIPYME, letter A maps to code 01, and DOCUMENTO_TIPO 3 comes through as
            // tipoDocRec.
            Assert.Equal("01", factura.TipoFactura.Codigo);
            Assert.Equal(3, factura.TipoFactura.tipoDocRec);

            Assert.Equal("OC-4471", factura.DatosFactura.Single().Valor);
            // The exponent form 1.5E-2 is accepted and read as 0.015.
            Assert.Equal(new[] { 50.00m, 1.5m, 0.015m }, factura.Gravamenes.Select(g => g.Valor));
            // Gravamen attribute names are matched with case, so the second row's lowercase
            // grvdesc is not read and its description stays null.
            Assert.Null(factura.Gravamenes[1].Descripcion);

            // GSTNRO 1,001 reads as 1001, with the comma taken as a thousands separator. GSTIVA N,
            // S and E send each expense to the non-taxed, taxed and exempt lists respectively.
            Assert.Equal(1001, factura.GastosNoGravados.Single().Nro);
            Assert.Equal(200.5m, factura.GastosNoGravados.Single().ValorConcepto);
            // 100.4567 becomes 100.456, cut to three decimals rather than rounded; rounding would
            // give 100.457.
            Assert.Equal(100.456m, factura.GastosGravados.Single().ValorConcepto);
            // With a Responsable Inscripto client and letter A, 21% IVA is added to the taxed
            // expense: 100.456 × 1.21.
            Assert.Equal(100.456m * 1.21m, factura.GastosGravadosConIVA.Single().ValorConcepto);
            Assert.Equal(100.456m * 1.21m, factura.TotalGravadoConIVA);
            Assert.Equal("Sellado", factura.GastosExentos.Single().Concepto);
            Assert.Equal(40m, factura.TotalExento);

            // ADLVALOR is also cut to three decimals and written with a comma, so 12.3456 gives
            // 12,345 and 12.5 gives 12,5.
            Assert.Equal(new[] { "12,345", "12,5" }, factura.Recibos.Select(r => r.Valor));
            Assert.Equal(new DateTime(2026, 11, 30), factura.Recibos[0].Fecha);
            // Valor_Saldo comes from ADLVALOR_TOTAL, which only the first adlint row carries.
            Assert.Equal(300.25m, factura.Recibos[0].Valor_Saldo);

            // The receipt built from recibo_cabecera.xml and recibo_detalle.xml hangs off the
            // invoice.
            Assert.Equal("2001", factura.Recibo.Interno);
            Assert.Equal(1160.50m, factura.Recibo.Detalle.Single().CHKVLR);
        }

        /// <summary>
        /// IVA is added only when the condition is not exento and the letter is not B. The
        /// condition is compared after trimming and without case, so " exento " counts as exempt,
        /// and NCB is treated like B. The second gasto row has GSTIVA X, which puts it in none of
        /// the three expense lists.
        /// </summary>
        [Theory]
        [InlineData("Responsable Inscripto", "A", 121)]
        [InlineData(" exento ", "A", 100)]
        [InlineData("Responsable Inscripto", "B", 100)]
        [InlineData("Responsable Inscripto", "NCB", 100)]
        public void ObtenerFactura_GastoGravadoSumaIVASoloParaClienteNoExentoYLetraDistintaDeB(string condicionIVA, string letra, int conIVA)
        {
            exportaciones
                .Escribir("impresion_factura.xml", Impresion(condicionIVA, letra))
                .Escribir("gstfac.xml", "GSTDESC=\"Honorarios\" GSTVALOR=\"100\" GSTIVA=\"S\"", "GSTDESC=\"Otro\" GSTVALOR=\"5\" GSTIVA=\"X\"");

            Factura factura = Sistema.getInstancia.ObtenerFactura();

            Assert.Equal(100m, factura.GastosGravados.Single().ValorConcepto);
            Assert.Equal(conIVA, factura.TotalGravadoConIVA);
            Assert.Empty(factura.GastosNoGravados);
            Assert.Empty(factura.GastosExentos);
        }

        [Fact]
        public void ObtenerFactura_MipymeEligeLaTablaDeCodigos()
        {
            // MIPYME=S switches to the other code table, where letter B becomes 206 instead of 06.
            exportaciones.Escribir("impresion_factura.xml", Impresion("Responsable Inscripto", "B") + " MIPYME=\"S\"");

            Factura factura = Sistema.getInstancia.ObtenerFactura();

            Assert.Equal("206", factura.TipoFactura.Codigo);
            Assert.True(factura.miPyme);
        }

        [Fact]
        public void ObtenerFactura_SinArchivosDejaCadaParteEnSuValorInicial()
        {
            // With no export files, ObtenerFactura still returns a Factura. Its lists are empty,
            // its Recibo exists with an empty Detalle, and TipoFactura and CAE stay null.
            Factura factura = Sistema.getInstancia.ObtenerFactura();

            Assert.Null(factura.TipoFactura);
            Assert.Null(factura.CAE);
            Assert.Equal(0m, factura.Total);
            Assert.Empty(factura.DatosFactura);
            Assert.Empty(factura.Recibos);
            Assert.Empty(factura.Recibo.Detalle);
        }

        [Fact]
        public void ObtenerRecibo_LeeCabeceraLineasYCliente()
        {
            // INTFUPD holds text that is not a date, so it is expected back as null rather than as
            // an error.
            exportaciones
                .Escribir("recibo_cabecera.xml", "INTNRO=\"2001\" CLICUIT=\"20-23456789-6\" INTHABER=\"1160.50\" INTDEBE=\"10.5\" FACNRO=\"0001-00001234\" FACTIP=\"A\" FACFECHA=\"2026-12-15T00:00:00\" INTFUPD=\"no es fecha\" IMPUTAR=\"S\"")
                .Escribir("recibo_detalle.xml", "CHKNRO=\"1\" CHKBAN=\"Banco Nación\" CHKVLR=\"1000.50\"", "chknro=\"2\" CHKVLR=\"160\"")
                .Escribir("recibo_cliente.xml", "Cuit=\"20-23456789-6\" nombre=\"Distribuidora del Sur\" Domicilio=\"San Martín 456\" localidad=\"Rosario\" condivafact=\"m\"");

            Recibo recibo = Sistema.getInstancia.ObtenerRecibo();

            Assert.Equal("2001", recibo.Interno);
            Assert.Equal(1160.50m, recibo.INTMHABER);
            Assert.Equal(10.5m, recibo.INTDEBE);
            Assert.Equal("A", recibo.TipoFactura);
            Assert.Equal("15/12/2026", recibo.FechaFactura);
            Assert.Null(recibo.INTFUPD);
            // The second detail row uses lowercase chknro and is still read. Unlike the gravamen
            // rows, detail attribute names are matched without case. The line values add up to
            // 1000.50 + 160 = 1160.50, the same as INTHABER.
            Assert.Equal(new[] { "1", "2" }, recibo.Detalle.Select(i => i.CHKNRO));
            Assert.Equal(1160.50m, recibo.Detalle.Sum(i => i.CHKVLR));
            Assert.Equal("Distribuidora del Sur", recibo.NombreCliente);
            Assert.Equal("San Martín 456", recibo.DireccionCliente);
            Assert.Equal("Rosario", recibo.LocalidadCliente);
            // The condivafact letter is compared without case, so m maps to Monotributista.
            Assert.Equal("Monotributista", recibo.CondicionIVACliente);
        }

        /// <summary>
        /// Lowercase x still maps to Exento con IVA. A letter outside the table, such as Z, gives a
        /// null condition.
        /// </summary>
        [Theory]
        [InlineData("S", "Responsable inscripto")]
        [InlineData("N", "Responsable no inscripto")]
        [InlineData("E", "Exento")]
        [InlineData("F", "Consumidor Final")]
        [InlineData("x", "Exento con IVA")]
        [InlineData("Z", null)]
        public void ObtenerRecibo_TraduceLaLetraDeCondicionIVA(string letra, string condicion)
        {
            exportaciones.Escribir("recibo_cliente.xml", "nombre=\"Cliente\" condivafact=\"" + letra + "\"");

            Assert.Equal(condicion, Sistema.getInstancia.ObtenerRecibo().CondicionIVACliente);
        }

        /// <summary>
        /// Nombre follows the prefix of the id: ND gives Nota de Debito, NC gives Nota de Credito,
        /// and anything else gives Factura. Only the credit notes fall on the VUESTRO side. The
        /// miPyme flag picks between two code tables (A gives 201 with S; B gives 06 with N). An
        /// unknown id such as X gets no code but keeps Factura and NUESTRO.
        /// </summary>
        [Theory]
        [InlineData("S", "A", "201", "Factura", "NUESTRO")]
        [InlineData("S", "C", "211", "Factura", "NUESTRO")]
        [InlineData("S", "NDB", "207", "Nota de Debito", "NUESTRO")]
        [InlineData("S", "NCA", "203", "Nota de Credito", "VUESTRO")]
        [InlineData("S", "NCC", "013", "Nota de Credito", "VUESTRO")]
        [InlineData("S", "NCM", "053", "Nota de Credito", "VUESTRO")]
        [InlineData("N", "NDM", "052", "Nota de Debito", "NUESTRO")]
        [InlineData("N", "B", "06", "Factura", "NUESTRO")]
        [InlineData("N", "NDA", "02", "Nota de Debito", "NUESTRO")]
        [InlineData("N", "NCB", "08", "Nota de Credito", "VUESTRO")]
        [InlineData("", "M", "051", "Factura", "NUESTRO")]
        [InlineData("S", "X", null, "Factura", "NUESTRO")]
        public void ObtenerTipoFactura_CodigoNombreYLadoSegunTabla(string miPyme, string id, string codigo, string nombre, string favor)
        {
            TipoFactura tipo = Sistema.getInstancia.ObtenerTipoFactura(miPyme, id);

            Assert.Equal(id, tipo.Letra);
            Assert.Equal(codigo, tipo.Codigo);
            Assert.Equal(nombre, tipo.Nombre);
            Assert.Equal(favor, tipo.NuestroVuestroFavor);
        }

        [Fact]
        public void LogAdd_AgregaUnaLineaAlArchivoDelDia()
        {
            // Log.Path is static and shared by every test. It points at the test folder only
            // inside try, and finally restores it even if Add throws.
            string anterior = Log.Path;
            Log.Path = exportaciones.Carpeta;
            try
            {
                Log.Add("primera");
                Log.Add("segunda");
            }
            finally
            {
                Log.Path = anterior;
            }

            // Both Add calls must land in one log_*.txt file, one line each in call order, with
            // the message after " - ".
            string[] lineas = File.ReadAllLines(Directory.GetFiles(exportaciones.Carpeta, "log_*.txt").Single());
            Assert.Equal(2, lineas.Length);
            Assert.EndsWith(" - segunda", lineas[1]);
        }
    
        /// <summary>
        /// Against the SMTP server that tests/run.sh starts on port 25, which stores what it
        /// receives in the Maildir SMTP_MAILDIR.
        /// </summary>
        [Fact]
        public void EnviarMail_LlegaAlServidorSmtp()
        {
            // A new GUID in the subject lets the test pick its own message out of the maildir,
            // which can hold mail from other runs.
            string marca = Guid.NewGuid().ToString();

            Sistema.getInstancia.EnviarMail("ventas@ejemplo.com.ar", "clave", "Empresa de Ejemplo", new List<string> { "ana@delsur.com.ar" },
                new List<string> { "pagos@delsur.com.ar" }, "Factura " + marca, "Adjuntamos la factura", 25, "127.0.0.1", false, null);

            // The stored message must record the sender, and both the To and the CC address as
            // recipients.
            string recibido = Directory.GetFiles(Path.Combine(Environment.GetEnvironmentVariable("SMTP_MAILDIR"), "new"))
                .Select(File.ReadAllText).Single(m => m.Contains(marca));
            Assert.Contains("X-MailFrom: ventas@ejemplo.com.ar", recibido);
            Assert.Contains("X-RcptTo: ana@delsur.com.ar, pagos@delsur.com.ar", recibido);
        }
    }
}
