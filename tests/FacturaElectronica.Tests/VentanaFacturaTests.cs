/*
 * Drives the main window through the ConVentanaPrincipal base. Each test writes an invoice export,
 * opens the window with Abrir, and reads back the parameters handed to the LocalReport. The
 * class-level Escribir takes impresion attributes and chains further file writes. Configuration
 * saved before Abrir changes which report file is used and how the detail lines are laid out. One
 * test also checks the barcode image the window saves.
 */
using System;
using System.Drawing;
using System.Linq;
using FacturaElectronicaGenerico;
using Microsoft.Reporting.WinForms;
using Xunit;
using ZXing;

namespace FacturaElectronica.Tests
{
    public class VentanaFacturaTests : ConVentanaPrincipal
    {
        [Fact]
        public void CargarReporteFactura_PasaLaFacturaAlReporte()
        {
            Escribir("CAE=\"74123456789012\" SUMA_GRAVAMENES=\"S\" TOTAL_ANTICIPOS=\"300\"")
                .Escribir("adlint.xml", "FACNRO=\"0001-00000815\" ADLVALOR=\"200\"", "FACNRO=\"0001-00000816\" ADLVALOR=\"100\"");

            LocalReport reporte = Abrir();

            Assert.Equal("Factura 1.0", ventana.Text);
            Assert.Equal("Empresa de Ejemplo S.A.", Parametro(reporte, "RazonSocial"));
            Assert.Equal("File:logo.png", Parametro(reporte, "RutaLogo"));
            Assert.Equal("A", Parametro(reporte, "TipoFacturaLetra"));
            Assert.Equal("Código 01", Parametro(reporte, "TipoFacturaCodigo"));
            Assert.Equal("San Martín 456, Rosario", Parametro(reporte, "DomicilioCliente"));
            Assert.Equal("1000,00", Parametro(reporte, "TotalGravado"));
            // Amounts use a decimal comma and two decimals. TotalNoGravado is 250,00 here but
            // 200,00 without SUMA_GRAVAMENES, because the 50,00 charge is added when that flag is
            // S.
            Assert.Equal("250,00", Parametro(reporte, "TotalNoGravado"));
            Assert.Equal("1460,00", Parametro(reporte, "Total"));
            // RecibosNumero joins each adlint FACNRO with a comma and a space.
            Assert.Equal("0001-00000815, 0001-00000816", Parametro(reporte, "RecibosNumero"));
            // SaldoFavor is the total minus the anticipos: 1460,00 - 300,00 = 1160,00. A positive
            // balance reads Nuestro.
            Assert.Equal("1160,00", Parametro(reporte, "SaldoFavor"));
            Assert.Equal("Nuestro", Parametro(reporte, "SaldoFavorTexto"));
            Assert.Equal("CAE: 74123456789012", Parametro(reporte, "CAE"));
            Assert.Equal("", Parametro(reporte, "PendienteCAE"));
            Assert.StartsWith("File:", Parametro(reporte, "RutaCodigoBarra"));
            // The detail ends with the total in pesos, followed on the next line by the amount in
            // upper-case words.
            Assert.Contains("Son Pesos: $1460" + Environment.NewLine + "MIL CUATROCIENTOS SESENTA CON 00/100", Parametro(reporte, "Detalle"));
        }

        /// <summary>
        /// Detalle and DetalleValores are split on newlines and matched by index, so each value
        /// must sit on the line of its concept. With UbicacionDescripcion 1 the description goes
        /// last and Detalle has two more lines than DetalleValores. With 2 the description is the
        /// fourth line and both have the same count.
        /// </summary>
        [Theory]
        [InlineData("2", 0)]
        [InlineData("1", 2)]
        public void CargarReporteFactura_CadaImporteQuedaEnLaLineaDeSuConcepto(string ubicacion, int lineasDeMas)
        {
            Escribir("CAE=\"74123456789012\"");
            Configuracion.Instancia.GuardarConfiguracion("UbicacionDescripcion", ubicacion);

            LocalReport reporte = Abrir();

            string[] detalle = Parametro(reporte, "Detalle").Split('\n');
            string[] valores = Parametro(reporte, "DetalleValores").Split('\n');
            Assert.Equal(valores.Length + lineasDeMas, detalle.Length);
            Assert.Equal("Servicios de noviembre", ubicacion == "1" ? detalle.Last() : detalle[3]);
            Assert.Equal("Remito: 0001-00005678", detalle[1]);
            Assert.Equal("$50,00", valores[Array.IndexOf(detalle, "Percepción IIBB")]);
            Assert.Equal("$200,00", valores[Array.IndexOf(detalle, "Flete")]);
            Assert.Equal("$200,00", valores[Array.FindIndex(detalle, l => l.Trim() == "Gastos no Gravados con IVA")]);
            Assert.Equal("$1000,00", valores[Array.IndexOf(detalle, "Honorarios")]);
            Assert.Equal("$1000,00", valores[Array.FindIndex(detalle, l => l.Trim() == "Gastos Gravados con IVA")]);
        }

        /// <summary>
        /// Without data lines, the first charge or taxed expense is written after what stands before
        /// it: the description placed before the charges (2), or the non-taxed subtotal.
        /// </summary>
        [Theory]
        [InlineData("2", true)]
        [InlineData("0", false)]
        public void CargarReporteFactura_SinLineasDeDatosElPrimerImporteNoBorraLoAnterior(string ubicacion, bool conCargos)
        {
            // Escribir with only a file name writes datfac.xml with no rows. Without conCargos,
            // grvfac.xml is emptied too and the only expense is one taxed Honorarios.
            Escribir("CAE=\"74123456789012\"").Escribir("datfac.xml");
            if (!conCargos)
            {
                exportaciones.Escribir("grvfac.xml").Escribir("gstfac.xml", "GSTDESC=\"Honorarios\" GSTVALOR=\"1000\" GSTIVA=\"S\"");
            }
            Configuracion.Instancia.GuardarConfiguracion("UbicacionDescripcion", ubicacion);

            LocalReport reporte = Abrir();

            string[] detalle = Parametro(reporte, "Detalle").Split('\n');
            string[] valores = Parametro(reporte, "DetalleValores").Split('\n');
            Assert.Equal(ubicacion == "2", detalle.Contains("Servicios de noviembre"));
            Assert.Equal("$200,00", valores[Array.FindIndex(detalle, l => l.Trim() == "Gastos no Gravados con IVA")]);
            Assert.Equal("$1000,00", valores[Array.IndexOf(detalle, "Honorarios")]);
        }

        [Fact]
        public void CargarReporteFactura_SinCAENiSaldoMuestraPendienteYVuestro()
        {
            // TOTAL_ANTICIPOS equal to the 1460 total leaves no balance, which reads Vuestro. The
            // empty CAE brings the pending notice.
            Escribir("CAE=\"\" TOTAL_ANTICIPOS=\"1460\"");

            LocalReport reporte = Abrir();

            Assert.Equal("Pendiente de Autorizar CAE", Parametro(reporte, "PendienteCAE"));
            Assert.Equal("Vuestro", Parametro(reporte, "SaldoFavorTexto"));
            // Without SUMA_GRAVAMENES the 50,00 charge is not added, so TotalNoGravado stays
            // 200,00.
            Assert.Equal("200,00", Parametro(reporte, "TotalNoGravado"));
            Assert.Equal("", Parametro(reporte, "RecibosNumero"));
        }

        /// <summary>
        /// Margenes 0 and 1 pick the two report files, while 2 leaves ReportPath empty. In every
        /// case NroFactura is still filled.
        /// </summary>
        [Theory]
        [InlineData("0", "FacturaAFIP.rdlc")]
        [InlineData("1", "FacturaAFIPMargenes.rdlc")]
        [InlineData("2", "")]
        public void CargarReporteFactura_MargenesEligeElReporte(string margenes, string archivo)
        {
            Escribir("CAE=\"74123456789012\"");
            Configuracion.Instancia.GuardarConfiguracion("Margenes", margenes);

            LocalReport reporte = Abrir();

            Assert.Equal(archivo, System.IO.Path.GetFileName(reporte.ReportPath));
            Assert.Equal("0001-00001234", Parametro(reporte, "NroFactura"));
        }

        [Fact]
        public void ObtenerRutaCodigoBarra_GuardaElCodigo128DelNumero()
        {
            Escribir("CAE=\"74123456789012\"");
            Abrir();

            // The path returned starts with File: and the application's base directory.
            // Substring(5) strips those five prefix characters to open the saved image, which must
            // decode as Code 128 with the same text. An empty number returns an empty string.
            string ruta = ventana.ObtenerRutaCodigoBarra("30123456789001000017412345678901220261225");

            Assert.StartsWith("File:" + AppDomain.CurrentDomain.BaseDirectory, ruta);
            using (Bitmap imagen = new Bitmap(ruta.Substring(5)))
            {
                Result leido = new BarcodeReader().Decode(imagen);
                Assert.Equal(BarcodeFormat.CODE_128, leido.BarcodeFormat);
                Assert.Equal("30123456789001000017412345678901220261225", leido.Text);
            }
            Assert.Equal("", ventana.ObtenerRutaCodigoBarra(""));
        }
    }
}
