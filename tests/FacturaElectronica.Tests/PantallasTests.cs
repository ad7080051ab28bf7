/*
 * Drives each configuration screen against a main window open on the test invoice. Each test
 * changes controls, saves with the button or leaves with Escape, then reads the configuration file
 * and the report's parameters. Most tests rename the client in memory after Abrir while the export
 * file keeps the original name, so a report showing the new name proves that saving rebuilt the
 * report from the open invoice. Screens take the main window as their constructor argument, so
 * Abrir must run before Pantalla.
 */
using System;
using System.IO;
using System.Windows.Forms;
using FacturaElectronicaGenerico;
using Microsoft.Reporting.WinForms;
using Xunit;

namespace FacturaElectronica.Tests
{
    public class PantallasTests : ConVentanaPrincipal
    {
        public PantallasTests()
        {
            // xUnit builds a new instance for each test, so every test starts from freshly written
            // export files. The CAE goes on the impresion_factura row.
            Escribir("CAE=\"74123456789012\"");
        }

        private Form Pantalla(Type tipo)
        {
            // Activator picks the screen's constructor that takes the main window.
            Form pantalla = (Form)Activator.CreateInstance(tipo, ventana);
            pantalla.Show();
            return pantalla;
        }

        private T Pantalla<T>() where T : Form
        {
            return (T)Pantalla(typeof(T));
        }

        private LocalReport AbrirYCambiarCliente()
        {
            LocalReport reporte = Abrir();
            // The export file still holds the original client name. Only this in-memory invoice
            // has the new one.
            factura.NombreCliente = "Cliente recargado";
            return reporte;
        }

        [Fact]
        public void Engranaje_AbreLaConfiguracionQueGuardaYRecargaLaFactura()
        {
            LocalReport reporte = AbrirYCambiarCliente();

            // The gear is a PictureBox, so Clic raises its Click. The settings dialog is modal, so
            // it is worked inside EnDialogo.
            EnDialogo<frmConfiguracion>(() => Clic(Control<PictureBox>(ventana, "btnConfiguracion")), dialogo =>
            {
                Assert.Equal("30-12345678-9", Control<TextBox>(dialogo, "txtCUIT").Text);
                Assert.True(Control<CheckBox>(dialogo, "chkMostrarAnticipos").Checked);
                Assert.True(Control<RadioButton>(dialogo, "rdioDescripcionFinal").Checked);
                Assert.False(Control<CheckBox>(dialogo, "chkMargenes").Checked);

                // A nested EnDialogo opens the logo search and closes it at once, without a
                // choice.
                EnDialogo<Form>(() => Clic(Control<PictureBox>(dialogo, "pictBuscarLogo")), buscar => buscar.Close());
                Assert.Equal("logo.png", Control<TextBox>(dialogo, "txtRutaLogo").Text);

                Control<TextBox>(dialogo, "txtRazonSocial").Text = "Nueva Razón S.R.L.";
                Control<CheckBox>(dialogo, "chkMargenes").Checked = true;
                Control<RadioButton>(dialogo, "rdioDescripcionDespuesDatos").Checked = true;
                // Buttons are pressed with PerformClick. Clic is used for the picture boxes.
                Control<Button>(dialogo, "btnGuardar").PerformClick();
            });

            Assert.Equal("Nueva Razón S.R.L.", configuracion.Valor("RazonSocial"));
            // Choosing the after-data placement is stored as 2.
            Assert.Equal("2", configuracion.Valor("UbicacionDescripcion"));
            Assert.Equal("Nueva Razón S.R.L.", Parametro(reporte, "RazonSocial"));
            // Checking margins switches the report to the margins definition.
            Assert.Equal("FacturaAFIPMargenes.rdlc", Path.GetFileName(reporte.ReportPath));
            Assert.Equal("Cliente recargado", Parametro(reporte, "NombreCliente"));
        }

        [Fact]
        public void EsteticaGenerico_GuardaCadaControlYRecargaLaFactura()
        {
            LocalReport reporte = AbrirYCambiarCliente();
            FacturaElectronicaGenerico.frmConfiguracionEstetica pantalla = Pantalla<FacturaElectronicaGenerico.frmConfiguracionEstetica>();

            Assert.Equal(".", Control<TextBox>(pantalla, "txtCaracterLineaDetalleValor").Text);
            Assert.Equal("8", Control<ComboBox>(pantalla, "cmbTamañoLetraDetalle").Text);
            Assert.Equal("A4", Control<ComboBox>(pantalla, "cmbTipoHoja").Text);
            Assert.Equal("Importe Neto Gravado", Control<TextBox>(pantalla, "txtTextoImporteNetoA").Text);
            Control<TextBox>(pantalla, "txtCaracterLineaDetalleValor").Text = "";
            Control<ComboBox>(pantalla, "cmbTipoHoja").Text = "Legal";
            Control<CheckBox>(pantalla, "chkMargenes").Checked = true;
            Control<Button>(pantalla, "btnGuardar").PerformClick();

            // An emptied line character is saved as a single space rather than an empty value.
            Assert.Equal(" ", configuracion.Valor("CaracterLineaDetalleValor"));
            Assert.Equal("Legal", configuracion.Valor("TipoHoja"));
            Assert.Equal("FacturaAFIPMargenes.rdlc", Path.GetFileName(reporte.ReportPath));
            Assert.Equal("Cliente recargado", Parametro(reporte, "NombreCliente"));
            // Saving also closes and disposes the screen.
            Assert.True(pantalla.IsDisposed);
        }

        [Fact]
        public void EsteticaCaltalin_GuardaCadaControlYRecargaLaFactura()
        {
            Configuracion.Instancia.GuardarConfiguracion("RendicionNumero", "77");
            LocalReport reporte = AbrirYCambiarCliente();
            FacturaElectronicaCaltalin.frmConfiguracionEstetica pantalla = Pantalla<FacturaElectronicaCaltalin.frmConfiguracionEstetica>();

            // The stored number shows, but its box is disabled while independent numbering is off.
            // Saving then leaves ActivarRendicionNumero at 0.
            Assert.Equal("77", Control<TextBox>(pantalla, "txtRendicionNumero").Text);
            Assert.False(Control<TextBox>(pantalla, "txtRendicionNumero").Enabled);
            Assert.Equal("Contado", Control<TextBox>(pantalla, "txt_formadePago").Text);
            // The recipient's surrounding spaces are trimmed on save.
            Control<TextBox>(pantalla, "txtDEstinatario").Text = " pagos@delsur.com.ar ";
            Control<TextBox>(pantalla, "txtCaracterLineaDetalleValor").Text = "";
            Control<CheckBox>(pantalla, "ckb_MostrarNoGravadosEnDetalle").Checked = true;
            Control<CheckBox>(pantalla, "chkMostrarTotalNoGravado").Checked = false;
            Control<CheckBox>(pantalla, "chkMargenes").Checked = true;
            Control<Button>(pantalla, "btnGuardar").PerformClick();

            Assert.Equal("pagos@delsur.com.ar", configuracion.Valor("CorreoDestinatario"));
            Assert.Equal(" ", configuracion.Valor("CaracterLineaDetalleValor"));
            Assert.Equal("1", configuracion.Valor("MostrarNoGravadosEnDetalle"));
            // The total no-gravados box writes the MostrarNoGravados key.
            Assert.Equal("0", configuracion.Valor("MostrarNoGravados"));
            Assert.Equal("0", configuracion.Valor("ActivarRendicionNumero"));
            Assert.Equal("FacturaAFIPMargenes.rdlc", Path.GetFileName(reporte.ReportPath));
            Assert.Equal("Cliente recargado", Parametro(reporte, "NombreCliente"));
        }

        /// <summary>
        /// With independent numbering checked, an empty number writes neither key, so 77 and 0
        /// stay. A number such as 15 is stored and turns numbering on with 1.
        /// </summary>
        [Theory]
        [InlineData("", "77", "0")]
        [InlineData("15", "15", "1")]
        public void EsteticaCaltalin_NumeracionActivaSinNumeroNoEscribe(string numero, string guardado, string activa)
        {
            Configuracion.Instancia.GuardarConfiguracion("RendicionNumero", "77");
            Abrir();
            FacturaElectronicaCaltalin.frmConfiguracionEstetica pantalla = Pantalla<FacturaElectronicaCaltalin.frmConfiguracionEstetica>();

            Control<CheckBox>(pantalla, "ckb_NumeracionIndependienteRendicion").Checked = true;
            Control<TextBox>(pantalla, "txtRendicionNumero").Text = numero;
            Control<Button>(pantalla, "btnGuardar").PerformClick();

            Assert.Equal(guardado, configuracion.Valor("RendicionNumero"));
            Assert.Equal(activa, configuracion.Valor("ActivarRendicionNumero"));
        }

        [Theory]
        [InlineData(typeof(FacturaElectronicaGenerico.frmConfiguracionEstetica))]
        [InlineData(typeof(FacturaElectronicaCaltalin.frmConfiguracionEstetica))]
        public void Estetica_SoloCeroDesmarcaOrdenarYSoloUnoMarcaPuntos(Type tipo)
        {
            // x is neither 0 nor 1. Ordering stays checked because only 0 unchecks it, while dots
            // and margins stay unchecked because only 1 checks them.
            Configuracion.Instancia.GuardarConfiguracion("OrdenarGastosSegunOrdenDeCarga", "x");
            Configuracion.Instancia.GuardarConfiguracion("MostrarPuntosValores", "x");
            Configuracion.Instancia.GuardarConfiguracion("Margenes", "x");
            Abrir();
            Form pantalla = Pantalla(tipo);

            Assert.True(Control<CheckBox>(pantalla, "ckbOrdernarGastosSegunOrdenDeCarga").Checked);
            Assert.False(Control<CheckBox>(pantalla, "chkPuntosValores").Checked);
            Assert.False(Control<CheckBox>(pantalla, "chkMargenes").Checked);
        }

        [Fact]
        public void Totales_GuardaLasSumasYRecargaLaFactura()
        {
            LocalReport reporte = AbrirYCambiarCliente();
            FacturaElectronicaCaltalin.frmConfiguracionTotales pantalla = Pantalla<FacturaElectronicaCaltalin.frmConfiguracionTotales>();

            Assert.True(Control<CheckBox>(pantalla, "chkNoGravados").Checked);
            Assert.False(Control<CheckBox>(pantalla, "chkSumarGastosExentos").Checked);
            Control<CheckBox>(pantalla, "chkSumarGastosExentos").Checked = true;
            Control<CheckBox>(pantalla, "chkNoGravados").Checked = false;
            Control<Button>(pantalla, "btnGuardar").PerformClick();

            Assert.Equal("1", configuracion.Valor("SumarGastosExentos"));
            Assert.Equal("0", configuracion.Valor("SumarNoGravadosTotal"));
            // SumarGravadosTotal, which no box here changes, still reads 1.
            Assert.Equal("1", configuracion.Valor("SumarGravadosTotal"));
            Assert.Equal("Cliente recargado", Parametro(reporte, "NombreCliente"));
        }

        [Fact]
        public void Valores_UnaCasillaEscribeTresClavesYAnticiposLlegaALaFactura()
        {
            LocalReport reporte = AbrirYCambiarCliente();
            FacturaElectronicaCaltalin.frmConfiguracionValores pantalla = Pantalla<FacturaElectronicaCaltalin.frmConfiguracionValores>();

            Assert.True(Control<CheckBox>(pantalla, "chkMostrarSaldoRecibo").Checked);
            Assert.True(Control<CheckBox>(pantalla, "chkMostrarNoGravados").Checked);
            Control<CheckBox>(pantalla, "chkMostrarNoGravados").Checked = false;
            Control<CheckBox>(pantalla, "chkAnticipos").Checked = false;
            Control<Button>(pantalla, "btnGuardar").PerformClick();

            // Unchecking the one no-gravados box writes 0 to three keys.
            Assert.Equal("0", configuracion.Valor("MostrarNoGravados"));
            Assert.Equal("0", configuracion.Valor("MostrarNoGravadosEnDetalle"));
            Assert.Equal("0", configuracion.Valor("MostrarTotalNoGravado"));
            // The advances box reaches the report as the MostrarAnticipos parameter.
            Assert.Equal("0", Parametro(reporte, "MostrarAnticipos"));
            Assert.Equal("Cliente recargado", Parametro(reporte, "NombreCliente"));
        }

        [Theory]
        [InlineData(typeof(FacturaElectronicaGenerico.frmConfiguracionEstetica), "chkMargenes")]
        [InlineData(typeof(FacturaElectronicaCaltalin.frmConfiguracionEstetica), "chkMargenes")]
        [InlineData(typeof(FacturaElectronicaCaltalin.frmConfiguracionTotales), "chkNoGravados")]
        [InlineData(typeof(FacturaElectronicaCaltalin.frmConfiguracionValores), "chkAnticipos")]
        public void Escape_CierraSinEscribir(Type tipo, string casilla)
        {
            Abrir();
            // The snapshot is taken after Abrir, so only what the screen itself might write is
            // compared, as the whole text of the file.
            string antes = configuracion.Texto;
            Form pantalla = Pantalla(tipo);

            CheckBox marca = Control<CheckBox>(pantalla, casilla);
            marca.Checked = !marca.Checked;
            // Escape disposes the screen and leaves the file exactly as it was, even though a box
            // was flipped.
            Tecla(pantalla, Keys.Escape);

            Assert.True(pantalla.IsDisposed);
            Assert.Equal(antes, configuracion.Texto);
        }

        [Fact]
        public void ReciboDesdeXML_PasaLosDatosAlReporteYLosGuarda()
        {
            // The receipt screen works on a ReportViewer of its own, set to the Recibo definition
            // copied into the working folder.
            ReportViewer visor = new ReportViewer();
            visor.LocalReport.ReportPath = Path.Combine(exportaciones.Carpeta, "Recibo.rdlc");
            // The stored value has surrounding spaces, yet the box shows as checked and saving
            // writes a plain 1.
            Configuracion.Instancia.GuardarConfiguracion("SoloMostrarLogo", " 1 ");
            ReciboDesdeXMLGenerico.frmConfiguracion dialogo = new ReciboDesdeXMLGenerico.frmConfiguracion(visor);
            dialogo.Show();

            Assert.Equal("Empresa de Ejemplo S.A.", Control<TextBox>(dialogo, "txtRazonSocial").Text);
            Assert.True(Control<CheckBox>(dialogo, "chkSoloMostrarLogo").Checked);
            Control<TextBox>(dialogo, "txtCUIT").Text = "30-98765432-1";
            EnDialogo<Form>(() => Clic(Control<PictureBox>(dialogo, "pictBuscarLogo")), buscar => buscar.Close());
            Control<Button>(dialogo, "btnGuardar").PerformClick();

            Assert.Equal("30-98765432-1", Parametro(visor.LocalReport, "CUIT"));
            // The logo path reaches the report with a File: prefix, while the CUIT goes to both
            // the report and the configuration.
            Assert.Equal("File:logo.png", Parametro(visor.LocalReport, "RutaLogo"));
            Assert.Equal("1", Parametro(visor.LocalReport, "SoloMostrarLogo"));
            Assert.Equal("30-98765432-1", configuracion.Valor("CUIT"));
            Assert.Equal("1", configuracion.Valor("SoloMostrarLogo"));
        }
    }
}
