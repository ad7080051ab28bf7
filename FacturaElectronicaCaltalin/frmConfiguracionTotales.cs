/*
 * Lets the user turn six totals-related settings on or off, keeps them in the shared
 * Configuracion.Instancia object, and reloads the main form's invoice report after saving. On Load
 * each setting is read by its key, turned into a bool through getTrueFalse and copied into its
 * checkbox. On Guardar each checkbox is written back under the same key as "1" or "0". The owning
 * frmPrincipal then rebuilds its report and the form closes. Escape closes the form without
 * writing anything.
 */
using System;
using System.Windows.Forms;
using FacturaElectronicaGenerico;

namespace FacturaElectronicaCaltalin
{
    public partial class frmConfiguracionTotales : Form
    {
        /// <summary>
        /// Owner form whose report is reloaded after saving; only btnGuardar_Click uses it.
        /// </summary>
        private frmPrincipal frmPrincipal;

        /// <summary>
        /// The owner is not checked for null here; a null owner would throw only in
        /// btnGuardar_Click, after all six keys have already been stored.
        /// </summary>
        public frmConfiguracionTotales(frmPrincipal frmPrincipal)
        {
            this.frmPrincipal = frmPrincipal;
            InitializeComponent();
        }
        private void frmConfiguracionTotales_Load(object sender, EventArgs e)
        {
            // Each block reads one key and maps it through getTrueFalse, so the strings counted as
            // true are whatever that helper accepts, not only the "1" this form writes.
            String sumarNoGravado = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveSumarNoGravadosTotal);
            if (Configuracion.Instancia.getTrueFalse(sumarNoGravado))
            {
                chkNoGravados.Checked = true;
            }
            else
            {
                chkNoGravados.Checked = false;
            }
            // chkGravados is disabled in the designer, so the user cannot change it; it only
            // mirrors the stored value, and Guardar writes that same value back.
            String sumarGravado = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveSumarGravadosTotal);
            if (Configuracion.Instancia.getTrueFalse(sumarGravado))
            {
                chkGravados.Checked = true;
            }
            else
            {
                chkGravados.Checked = false;
            }

            String sumarGravamenesCalculoAnticipos = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveSumarGravamenesCalculoAnticipos);
            if (Configuracion.Instancia.getTrueFalse(sumarGravamenesCalculoAnticipos))
            {
                chkSumarGravamenesCalculoAnticipos.Checked = true;
            }
            else
            {
                chkSumarGravamenesCalculoAnticipos.Checked = false;
            }

            String sumarGravamenesSoloDetalle = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveSumarGravamenesSoloDetalle);
            if (Configuracion.Instancia.getTrueFalse(sumarGravamenesSoloDetalle))
            {
                chkSumarGravamenesSoloDetalle.Checked = true;
            }
            else
            {
                chkSumarGravamenesSoloDetalle.Checked = false;
            }

            // Unlike the other blocks, a false value leaves this box untouched, so it keeps its
            // designer state, which is unchecked.
            String sumarGastosExentos = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveSumarGastosExentos);
            if (Configuracion.Instancia.getTrueFalse(sumarGastosExentos))
            {
                chkSumarGastosExentos.Checked = true;
            }
            else
            {
            }

            String sumarGravamenAImporteTotal = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveSumarGravamenesAImporteTotal);
            if (Configuracion.Instancia.getTrueFalse(sumarGravamenAImporteTotal))
            {
                chkSumarGravamenesAImporteTotal.Checked = true;
            }
            else
            {
                chkSumarGravamenesAImporteTotal.Checked = false;
            }
        }

        private void btnGuardar_Click(object sender, EventArgs e)
        {
            // Every key is written on each save, checked or not, as "1" for checked and "0"
            // otherwise.
            if (chkNoGravados.Checked)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveSumarNoGravadosTotal, "1");
            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveSumarNoGravadosTotal, "0");
            }
            if (chkGravados.Checked)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveSumarGravadosTotal, "1");
            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveSumarGravadosTotal, "0");
            }
            if (chkSumarGravamenesCalculoAnticipos.Checked)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveSumarGravamenesCalculoAnticipos, "1");
            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveSumarGravamenesCalculoAnticipos, "0");
            }
            if (chkSumarGravamenesSoloDetalle.Checked)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveSumarGravamenesSoloDetalle, "1");
            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveSumarGravamenesSoloDetalle, "0");
            }

            if (chkSumarGastosExentos.Checked)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveSumarGastosExentos, "1");
            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveSumarGastosExentos, "0");
            }

            if (chkSumarGravamenesAImporteTotal.Checked)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveSumarGravamenesAImporteTotal, "1");
            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveSumarGravamenesAImporteTotal, "0");
            }

            // The reload runs only after every key is stored, so any configuration read during it
            // sees the new values; the form closes itself afterwards.
            this.frmPrincipal.CargarReporteFactura();
            Close();
        }

        /// <summary>
        /// KeyPreview is set in the designer, so Escape reaches this handler even when a checkbox
        /// or the button has focus; closing here discards changes, because only btnGuardar_Click
        /// writes settings.
        /// </summary>
        private void frmConfiguracionTotales_KeyDown(object sender, KeyEventArgs e)
        {
            switch (e.KeyCode)
            {
                case Keys.Escape:
                    Close();
                    break;
            }


        }

        /// <summary>
        /// This handler and the two empty ones below are subscribed in InitializeComponent;
        /// deleting one without its += line there breaks compilation.
        /// </summary>
        private void chkSumarGastosExentos_CheckedChanged(object sender, EventArgs e)
        {

        }

        private void chkSumarGravamenesSoloDetalle_CheckedChanged(object sender, EventArgs e)
        {

        }

        private void chkGravados_CheckedChanged(object sender, EventArgs e)
        {

        }
    }
}
