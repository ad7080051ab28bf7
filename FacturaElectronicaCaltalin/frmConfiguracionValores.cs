/*
 * Lets the user choose which invoice values are shown, stores each choice as "1" or "0" in
 * Configuracion.Instancia, and asks the owning frmPrincipal to reload its invoice report. Load
 * reads each key and checks a box only when the stored string is exactly "1". Guardar writes every
 * key back, then reloads the report and closes the form. One checkbox, chkMostrarNoGravados, sets
 * three keys at once, while Load reads back only the first of them. Escape closes the form without
 * saving.
 */
using System;
using System.Windows.Forms;
using FacturaElectronicaGenerico;

namespace FacturaElectronicaCaltalin
{
    public partial class frmConfiguracionValores : Form
    {
        /// <summary>
        /// Owner form, used only after saving to call CargarReporteFactura; the constructor does
        /// not check it for null, so a null owner fails only after the keys are written.
        /// </summary>
        private frmPrincipal frmPrincipal;
        public frmConfiguracionValores(frmPrincipal frmPrincipal)
        {
            this.frmPrincipal = frmPrincipal;
            InitializeComponent();
        }

        private void btnGuardar_Click(object sender, EventArgs e)
        {

            if (chkMostrarSaldoRecibo.Checked)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarSaldoRecibo, "1");
            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarSaldoRecibo, "0");
            }
            if (chkAnticipos.Checked)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarAnticipos, "1");
            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarAnticipos, "0");
            }
            if (chkMostrarGravamenes.Checked)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarGravamenes, "1");
            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarGravamenes, "0");
            }
            // One checkbox writes three keys with the same value, so this form always stores the
            // no-gravado display, detail and total flags together; Load restores the box from
            // ClaveMostrarNoGravados alone.
            if (chkMostrarNoGravados.Checked)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarNoGravados, "1");
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarNoGravadosEnDetalle, "1");
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarTotalNoGravado, "1");
                
            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarNoGravados, "0");
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarNoGravadosEnDetalle, "0");
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarTotalNoGravado, "0");
            }
            if (chkMostrarGravados.Checked)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarGravados, "1");                
            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarGravados, "0");
            }
            if (chkMostrarExentos.Checked)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarExentos, "1");
            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarExentos, "0");
            }
            // The reload runs after every key is written, so any configuration read during it sees
            // the new values; the form then closes.
            this.frmPrincipal.CargarReporteFactura();
            Close();
        }

        /// <summary>
        /// The designer checks chkAnticipos, chkMostrarGravamenes, chkMostrarNoGravados and
        /// chkMostrarGravados by default, but every branch below sets Checked, so those defaults
        /// never survive Load.
        /// </summary>
        private void frmConfiguracionValores_Load(object sender, EventArgs e)
        {
            
            String saldoRecibo = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveMostrarSaldoRecibo);
            // This is an exact string comparison: stored "1" checks the box, while any other
            // string, such as "true", " 1" or null, leaves it unchecked.
            if (saldoRecibo == "1")
            {
                chkMostrarSaldoRecibo.Checked = true;
            }
            else
            {
                chkMostrarSaldoRecibo.Checked = false;
            }

            String anticipos = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveMostrarAnticipos);
            if (anticipos == "1")
            {
                chkAnticipos.Checked = true;
            }
            else {
                chkAnticipos.Checked = false;
            }

            String gravamenes = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveMostrarGravamenes);
            if (gravamenes == "1")
            {
                chkMostrarGravamenes.Checked = true;
            }
            else
            {
                chkMostrarGravamenes.Checked = false;
            }

            String noGravados = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveMostrarNoGravados);
            if (noGravados == "1")
            {
                chkMostrarNoGravados.Checked = true;
            }
            else{
                chkMostrarNoGravados.Checked = false;
            }

            String gravados = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveMostrarGravados);
            if (gravados =="1")
            {
                chkMostrarGravados.Checked= true;
            }
            else
            {
                chkMostrarGravados.Checked = false;
            }

            String exentos = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveMostrarExentos);
            if (exentos=="1")
            {
                chkMostrarExentos.Checked = true;
            }
            else
            {
                chkMostrarExentos.Checked = false;
            }
        }

        /// <summary>
        /// Empty, but subscribed in InitializeComponent; deleting it without its += line there
        /// breaks compilation.
        /// </summary>
        private void chkMostrarSaldoRecibo_CheckedChanged(object sender, EventArgs e)
        {

        }

        /// <summary>
        /// KeyPreview lets Escape reach here from any focused control; closing discards changes,
        /// because only btnGuardar_Click writes settings.
        /// </summary>
        private void frmConfiguracionValores_KeyDown(object sender, KeyEventArgs e)
        {
            switch (e.KeyCode)
            {
                case Keys.Escape:
                    Close();
                    break;                    
            }


        }
    }



}
