/*
 * Lets the user view and edit a fixed set of appSettings keys. The constructor copies each stored
 * value into a text box, check box or radio button, with flags stored as "1"/"0" strings and the
 * description position as "1" or "2". The save button writes the controls back to the executable's
 * configuration file, refreshes the cached section and calls the main form's CargarReporteFactura
 * before closing. The logo path changes only in the text box until save.
 */
using System;
using System.Configuration;
using System.Windows.Forms;
using Microsoft.Reporting.WinForms;

namespace FacturaElectronicaGenerico
{
    public partial class frmConfiguracion : Form
    {
        private ReportViewer Report;
        private frmPrincipal frmPrincipal;

        
          public frmConfiguracion(ReportViewer Report,frmPrincipal frmPrincipal)
          {
              
              this.Report = Report;
              this.frmPrincipal = frmPrincipal;
              // Must run before the appSettings reads below, because the controls are created
              // here.
              InitializeComponent();
              txtRazonSocial.Text = ConfigurationManager.AppSettings["RazonSocial"];
              txtDomicilioComercial.Text = ConfigurationManager.AppSettings["DomicilioComercial"];
              txtDatosContacto.Text = ConfigurationManager.AppSettings["DatosContacto"];
              txtCondicionIVA.Text = ConfigurationManager.AppSettings["CondicionIVA"];
              txtCUIT.Text = ConfigurationManager.AppSettings["CUIT"];
              txtIngresosBrutos.Text = ConfigurationManager.AppSettings["IngresosBrutos"];
              txtFechaInicioActividades.Text = ConfigurationManager.AppSettings["FechaInicioActividades"];
              txtRutaLogo.Text = ConfigurationManager.AppSettings["RutaLogo"];
              string MostrarAnticipos = ConfigurationManager.AppSettings["MostrarAnticipos"];
              // Any value other than "1", including a missing key (null), leaves the box
              // unchecked.
              if (MostrarAnticipos == "1")
              {
                  chkMostrarAnticipos.Checked = true;
              }
              else
              {
                  chkMostrarAnticipos.Checked = false;
              }

              string UbicacionDescripcion = ConfigurationManager.AppSettings["UbicacionDescripcion"];
              // Values other than "1" or "2" leave the designer default, where the first radio
              // button is checked.
              if(UbicacionDescripcion == "1"){
                    rdioDescripcionFinal.Checked = true;
              }else if (UbicacionDescripcion == "2")
              { 
              rdioDescripcionDespuesDatos.Checked = true;
              }
              string Margenes = ConfigurationManager.AppSettings["Margenes"];
              // Unlike MostrarAnticipos, a missing or unexpected value keeps the designer default,
              // which is checked.
              if(Margenes == "1"){chkMargenes.Checked = true;}
              else if (Margenes == "0") { chkMargenes.Checked = false;}

              
          }

        private void btnGuardar_Click(object sender, EventArgs e)
        {
            // Opens the executable's own config file, not a per-user one, so edits apply to every
            // user of that file.
            Configuration configuracion = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None);
            KeyValueConfigurationCollection Configuracion = configuracion.AppSettings.Settings;
            Configuracion["RazonSocial"].Value = txtRazonSocial.Text;
            Configuracion["DomicilioComercial"].Value = txtDomicilioComercial.Text;
            Configuracion["DatosContacto"].Value = txtDatosContacto.Text;
            Configuracion["CondicionIVA"].Value = txtCondicionIVA.Text;
            Configuracion["CUIT"].Value = txtCUIT.Text;
            Configuracion["IngresosBrutos"].Value = txtIngresosBrutos.Text;
            Configuracion["FechaInicioActividades"].Value = txtFechaInicioActividades.Text;
            Configuracion["RutaLogo"].Value = txtRutaLogo.Text;
            
                if (chkMostrarAnticipos.Checked)
                {Configuracion["MostrarAnticipos"].Value = "1";}
                else
                {Configuracion["MostrarAnticipos"].Value = "0";}

                // If neither radio button is checked, the stored value is left unchanged.
                if (rdioDescripcionFinal.Checked)
                { Configuracion["UbicacionDescripcion"].Value = "1"; }
                else if (rdioDescripcionDespuesDatos.Checked)
                { Configuracion["UbicacionDescripcion"].Value = "2"; }

                if (chkMargenes.Checked)
                { Configuracion["Margenes"].Value = "1"; }
                else
                { Configuracion["Margenes"].Value = "0"; }

              // Modified mode writes only the settings whose values changed.
              configuracion.Save(ConfigurationSaveMode.Modified);
              // ConfigurationManager caches AppSettings, so without this refresh later reads in
              // this process would still return the old values.
              ConfigurationManager.RefreshSection(configuracion.AppSettings.SectionInformation.Name);
              // Runs after the refresh, so any AppSettings reads it makes see the values just
              // saved.
              this.frmPrincipal.CargarReporteFactura();
           this.Close();
        }

        void AgregarParametroFactura(string NombreParametro, string Valor)
        {

            ReportParameter RP = new ReportParameter();
            RP.Name = NombreParametro;
            RP.Values.Add(Valor);
            ReportParameter[] RParam = { RP };
            Report.LocalReport.SetParameters(RParam);
            Report.RefreshReport();
        }

        private void pictBuscarLogo_Click(object sender, EventArgs e)
        {
            // Cancelling the dialog keeps the previous path.
            if (openFileDialog1.ShowDialog() == DialogResult.OK)
            {
                txtRutaLogo.Text = openFileDialog1.FileName;
            }
        }
    }
}
