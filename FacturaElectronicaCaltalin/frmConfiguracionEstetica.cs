/*
 * A settings dialog for invoice layout options. On Load it reads each option from the shared
 * Configuracion.Instancia store into its controls, and the Guardar click writes every control
 * back. Most options are flags stored as "1" or "0" strings, while text boxes and combos are
 * stored as their raw Text. After saving, it asks the owning frmPrincipal to reload its invoice
 * report and then closes; pressing Escape closes the dialog without saving. The rendition-number
 * box is editable only while its checkbox is ticked, and both Load and the CheckedChanged handler
 * keep the two in step.
 */
using System;
using System.Configuration;
using System.Windows.Forms;
using FacturaElectronicaGenerico;

namespace FacturaElectronicaCaltalin
{
    public partial class frmConfiguracionEstetica : Form
    {
        /// <summary>
        /// Main form supplied by the caller. btnGuardar_Click calls its CargarReporteFactura after
        /// writing the settings, so the constructor must receive a non-null form.
        /// </summary>
        private frmPrincipal frmPrincipal;
        /// <summary>
        /// Keeps the owner reference for the dialog's lifetime before building the controls; the
        /// dialog only calls into it and never disposes it.
        /// </summary>
        public frmConfiguracionEstetica(frmPrincipal frmPrincipal)
        {
            this.frmPrincipal = frmPrincipal;
            InitializeComponent();
        }

        /// <summary>
        /// Writes every option back in one pass, each through GuardarConfiguracion with a key
        /// property taken from Configuracion.Instancia. A ticked checkbox is written as "1" and an
        /// unticked one as "0", and text boxes and combos are written as their current Text. The
        /// only checks are the blank rendition number and the empty line character described below.
        /// The main form's report is reloaded only after every write has been issued.
        /// </summary>
        private void btnGuardar_Click(object sender, EventArgs e)
        {

            // The recipient address is stored under a literal key rather than a Clave property and
            // is trimmed, unlike the other text fields. Load reads it back from
            // ConfigurationManager.AppSettings directly, not through ObtenerConfiguracion.
            Configuracion.Instancia.GuardarConfiguracion("CorreoDestinatario", txtDEstinatario.Text.Trim());

            // There are three outcomes. Ticked with a number saves the number and flag "1". Ticked
            // with a blank or whitespace-only box writes nothing, so the stored number and flag
            // both keep their previous values. Unticked writes flag "0" and leaves the stored
            // number as it was, which Load then shows again in the disabled box.
            if (ckb_NumeracionIndependienteRendicion.Checked)
            {
                if (!string.IsNullOrWhiteSpace(txtRendicionNumero.Text))
                {
                    Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveNumeroRendicion, txtRendicionNumero.Text);
                    Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveActivarNumeroRendicion, "1");
                }

            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveActivarNumeroRendicion, "0");
            }


            // Load reads this back as ticked for any value except "0", so only "1" and "0"
            // round-trip exactly.
            if (ckb_UtilizarAdobe.Checked == true)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveUtilizarAdobe, "1");
            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveUtilizarAdobe, "0");
            }

            // The stored value follows ckbOcultarCAE directly: ticked saves "1" and unticked saves
            // "0". Load maps it back the same way and shows the box ticked for any value other
            // than "0".
            if (ckbOcultarCAE.Checked == true)
            {

                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarCAE, "1");
            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarCAE, "0");
            }

            // Like the Adobe flag, Load ticks this box for any stored value other than "0",
            // including an empty one.
            if (ckbOrdernarGastosSegunOrdenDeCarga.Checked == true)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveOrdenarGastosSegunOrdenDeCarga, "1");
            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveOrdenarGastosSegunOrdenDeCarga, "0");
            }

            // Load applies the same rule as the two flags above: only "0" leaves the box unticked.
            if (cbkMostrarIvaCuentaTerceros.Checked == true)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarIVACuentaTerceros, "1");
            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarIVACuentaTerceros, "0");
            }

            if (chkMargenes.Checked == true)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMargenes, "1");
            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMargenes, "0");
            }

            // The three radio buttons share groupBox1, so at most one is checked, and the first
            // match wins. Final gives "1", the hidden Despues option gives "2" and Principio gives
            // "3". If none were checked, no value would be written and the previous one would
            // remain.
            if (rdioFinal.Checked == true)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveUbicacionDescripcion, "1");
            }
            else if (rdioDespuesDatosFactura.Checked == true)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveUbicacionDescripcion, "2");
            }
            else if (rdioPrincipio.Checked == true)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveUbicacionDescripcion, "3");
            }

            if (chkPuntosValores.Checked == true)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClavePuntosValores, "1");
            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClavePuntosValores, "0");
            }

            if (ckb_invertirGravados.Checked == true)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveInvertirGravados, "1");
            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveInvertirGravados, "0");
            }




            if (chkLineaPuntosDetallesValores.Checked == true)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveLineaPuntosDetallesValores, "1");
            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveLineaPuntosDetallesValores, "0");
            }

            if (chkMostrarDatosFacturaSeparados.Checked == true)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarDatosFacturaSeparados, "1");
            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarDatosFacturaSeparados, "0");
            }

            // This block also writes ClaveMostrarNoGravados, and the chkMostrarTotalNoGravado
            // block further down writes the same key again. That later call is issued last, so
            // moving either block changes which checkbox the final value follows. For example,
            // with detail ticked and total unticked, "1" is written first and then "0".
            if (ckb_MostrarNoGravadosEnDetalle.Checked == true)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarNoGravadosEnDetalle, "1");
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarNoGravados, "1");
            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarNoGravadosEnDetalle, "0");
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarNoGravados, "0");
            }

            // Stored exactly as typed, including empty text and surrounding spaces.
            Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveCodigoRemito, txtCodigoRemito.Text);

            // The box accepts at most one character (MaxLength 1). An empty box is saved as a
            // single space so the stored value is never empty: clearing it stores " ", and Load
            // later shows " ".
            if (!txtCaracterLineaDetalleValor.Text.Length.Equals(0))
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveCaracterLineaDetalleValor, txtCaracterLineaDetalleValor.Text);
            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveCaracterLineaDetalleValor, " ");
            }

            // The combo is a DropDownList limited to 7, 8, 9 and 10, so the saved Text is one of
            // those values, or empty if nothing was ever selected.
            Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveTamañoLetraDetalle, cmbTamañoLetraDetalle.Text);

            // This is the second writer of ClaveMostrarNoGravados and the later of the two calls;
            // see the note above the detail block.
            if (chkMostrarTotalNoGravado.Checked == true)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarTotalNoGravado, "1");
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarNoGravados, "1");
            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarTotalNoGravado, "0");
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarNoGravados, "0");
            }

            if (chkMostrarTotalExento.Checked == true)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarTotalExento, "1");
            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarTotalExento, "0");
            }

            if (chkMostrarTotalGravado.Checked == true)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarTotalGravado, "1");
            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarTotalGravado, "0");
            }

            if (chkMostrarIVA27.Checked == true)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarTotalIVA27, "1");
            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarTotalIVA27, "0");
            }

            if (chkMostrarIVA21.Checked == true)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarTotalIVA21, "1");
            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarTotalIVA21, "0");
            }

            if (chkMostrarIVA10.Checked == true)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarTotalIVA10, "1");
            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarTotalIVA10, "0");
            }

            if (chkMostrarTotal.Checked == true)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarTotal, "1");
            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarTotal, "0");
            }

            // Only this key is written for the rendiciones option; it does not touch
            // ClaveMostrarNoGravados.
            if (ckb_MostrarNoGravadosRendiciones.Checked == true)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarNoGravadosRendiciones, "1");

            }
            else {

                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarNoGravadosRendiciones, "0");
            }

            if (ckb_SepararDatosGastos.Checked == true)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveSepararDatosDeGastos, "1");

            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveSepararDatosDeGastos, "0");
            }

            if (ckb_InvertirOrdenGravados.Checked == true)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveInvertirGravadosNoGravados, "1");

            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveInvertirGravadosNoGravados, "0");
            }

            // The remaining text fields are saved verbatim, with no trimming or empty check.
            Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveTextoNroRemitoFile, txtNroRemitoFile.Text);

            Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveTituloGastosNoGravados, txtTituloGastosNoGravados.Text);

            // Either one of the four paper types added to the combo in Load, or empty if none was
            // selected.
            Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveTipoHoja, cmbTipoHoja.Text);

            Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveFormaPago, txt_formadePago.Text);

            // The label asks for comma-separated codes, but the string is stored as typed without
            // being split or checked.
            Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveConceptosGravadosSeparados, txtConceptosGravadosSeparados.Text);

            Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveTextoImporteNetoA, txtTextoImporteNetoA.Text);

            Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveTextoImporteNetoB, txtTextoImporteNetoB.Text);

            Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveSubtotalNoGravadosTextoA, txtTextoSubtotalNoGravadosA.Text);
            Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveSubtotalNoGravadosTextoB, txtTextoSubtotalNoGravadosB.Text);


            Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveIVACuentaTerceros, txt_IVAcuentaTerceros.Text);

            // The report is reloaded only after all keys are written so it picks up the new
            // settings; the dialog closes after that.
            frmPrincipal.CargarReporteFactura();
            Close();
        }

        /// <summary>
        /// Mirrors the save handler by reading each key with ObtenerConfiguracion and setting the
        /// matching control. Most flags tick only on exactly "1". The Adobe, CAE, gastos-order and
        /// IVA-terceros flags tick on anything except "0", so a missing or empty value shows them
        /// ticked. Margins and description position change their control only for values they
        /// recognise; otherwise the designer default stays.
        /// </summary>
        private void frmConfiguracionEstetica_Load(object sender, EventArgs e)
        {
            string clavefacturaDigital = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveUtilizarAdobe);

            // Read straight from the application settings under the same literal key the save
            // handler uses, rather than through Configuracion.Instancia.
            txtDEstinatario.Text = ConfigurationManager.AppSettings["CorreoDestinatario"];

            // Any value other than "0", including empty, ticks the box.
            if (clavefacturaDigital == "0")
            {
                ckb_UtilizarAdobe.Checked = false;
            }
            else
            {
                ckb_UtilizarAdobe.Checked = true;
            }

            // The stored number is shown even when independent numbering is off, so it reappears
            // if the user ticks the box.
            txtRendicionNumero.Text = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveNumeroRendicion);

            // Enabled is set here as well because setting Checked to its current value raises no
            // CheckedChanged. With the designer default unticked, setting Checked to false would
            // leave the box enabled without the explicit line.
            if (Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveActivarNumeroRendicion) == "1")
            {
                ckb_NumeracionIndependienteRendicion.Checked = true;
                txtRendicionNumero.Enabled = true;
            }
            else
            {
                ckb_NumeracionIndependienteRendicion.Checked = false;
                txtRendicionNumero.Enabled = false;
            }



            // Copied through as stored: any value but "0" ticks ckbOcultarCAE, matching how the
            // save handler writes it.
            string mostrarCAE = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveMostrarCAE);

            if (mostrarCAE == "0")
            {
                ckbOcultarCAE.Checked = false;
            }
            else
            {
                ckbOcultarCAE.Checked = true;
            }

            string ordenarGastosSegunOrdenDeCarga = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveOrdenarGastosSegunOrdenDeCarga);

            if (ordenarGastosSegunOrdenDeCarga == "0")
            {
                ckbOrdernarGastosSegunOrdenDeCarga.Checked = false;
            }
            else
            {
                ckbOrdernarGastosSegunOrdenDeCarga.Checked = true;
            }

            string mostrarIvacuentaTerceros = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveMostrarIVACuentaTerceros);

            if (mostrarIvacuentaTerceros == "0")
            {
                cbkMostrarIvaCuentaTerceros.Checked = false;
            }
            else
            {
                cbkMostrarIvaCuentaTerceros.Checked = true;
            }

            string margenes = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveMargenes);

            // Only "0" and "1" are handled; any other value leaves the designer default, which is
            // unticked.
            if (margenes == "0")
            {
                chkMargenes.Checked = false;

            }
            else if (margenes == "1")
            {
                chkMargenes.Checked = true;
            }

            // Values outside "1" to "3" leave the designer default, Final, selected. "2" selects a
            // radio button the designer hides, so it can be checked without being visible.
            string ubicacionDescripcion = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveUbicacionDescripcion);

            if (ubicacionDescripcion == "1")
            {
                rdioFinal.Checked = true;
            }
            else if (ubicacionDescripcion == "2")
            {
                rdioDespuesDatosFactura.Checked = true;
            }
            else if (ubicacionDescripcion == "3")
            {
                rdioPrincipio.Checked = true;
            }

            // Read here but applied further down, after the detail and invert reads; the order of
            // these reads does not change the result.
            string detallePuntosValores = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClavePuntosValores);

            string mostrarsNogravadosEnDetalle = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveMostrarNoGravadosEnDetalle);

            if (mostrarsNogravadosEnDetalle == "1")
            {
                ckb_MostrarNoGravadosEnDetalle.Checked = true;
            }
            else
            {
                ckb_MostrarNoGravadosEnDetalle.Checked = false;
            }

            string clave_invertirGravados = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveInvertirGravados);

            if (detallePuntosValores == "1")
            {
                chkPuntosValores.Checked = true;
            }
            else
            {
                chkPuntosValores.Checked = false;
            }

            if (clave_invertirGravados == "1")
            {
                ckb_invertirGravados.Checked = true;
            }
            else
            {
                ckb_invertirGravados.Checked = false;
            }

            string lineaPuntosDetallesValores = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveLineaPuntosDetallesValores);

            if (lineaPuntosDetallesValores == "1")
            {
                chkLineaPuntosDetallesValores.Checked = true;
            }
            else
            {
                chkLineaPuntosDetallesValores.Checked = false;
            }

            string mostrarDatosFacturaSeparados = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveMostrarDatosFacturaSeparados);

            if (mostrarDatosFacturaSeparados == "1")
            {
                chkMostrarDatosFacturaSeparados.Checked = true;
            }
            else
            {
                chkMostrarDatosFacturaSeparados.Checked = false;
            }

            // Text keys are assigned exactly as returned, with no default substituted when a key
            // is empty.
            txtCodigoRemito.Text = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveCodigoRemito);

            txt_formadePago.Text = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveFormaPago);

            // This may be the single space the save handler writes when the box was left empty.
            txtCaracterLineaDetalleValor.Text = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveCaracterLineaDetalleValor);

            // On this DropDownList combo, assigning Text selects the matching item among 7 to 10.
            cmbTamañoLetraDetalle.Text = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveTamañoLetraDetalle);

            txt_IVAcuentaTerceros.Text = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveIVACuentaTerceros);

            string mostrarTotalNoGravado = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveMostrarTotalNoGravado);


            if (mostrarTotalNoGravado == "1")
            {
                chkMostrarTotalNoGravado.Checked = true;
            }
            else
            {
                chkMostrarTotalNoGravado.Checked = false;
            }

            string mostrarTotalExento = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveMostrarTotalExento);

            if (mostrarTotalExento == "1")
            {
                chkMostrarTotalExento.Checked = true;
            }
            else
            {
                chkMostrarTotalExento.Checked = false;
            }

            string mostrarTotalGravado = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveMostrarTotalGravado);

            if (mostrarTotalGravado == "1")
            {
                chkMostrarTotalGravado.Checked = true;
            }
            else
            {
                chkMostrarTotalGravado.Checked = false;
            }

            string mostrarTotalIVA27 = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveMostrarTotalIVA27);

            if (mostrarTotalIVA27 == "1")
            {
                chkMostrarIVA27.Checked = true;
            }
            else
            {
                chkMostrarIVA27.Checked = false;
            }

            string mostrarTotalIVA21 = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveMostrarTotalIVA21);

            if (mostrarTotalIVA21 == "1")
            {
                chkMostrarIVA21.Checked = true;
            }
            else
            {
                chkMostrarIVA21.Checked = false;
            }

            string mostrarTotalIVA10 = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveMostrarTotalIVA10);

            if (mostrarTotalIVA10 == "1")
            {
                chkMostrarIVA10.Checked = true;
            }
            else
            {
                chkMostrarIVA10.Checked = false;
            }

            string mostrarTotal = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveMostrarTotal);

            if (mostrarTotal == "1")
            {
                chkMostrarTotal.Checked = true;
            }
            else
            {
                chkMostrarTotal.Checked = false;
            }

            string mostrarGravadosRendiciones = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveMostrarNoGravadosRendiciones);

            if (mostrarGravadosRendiciones == "1")
            {
                ckb_MostrarNoGravadosRendiciones.Checked = true;
            }
            else
            {
                ckb_MostrarNoGravadosRendiciones.Checked = false;
            }

            string separarDatosDeGastos = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveSepararDatosDeGastos);

            if (separarDatosDeGastos == "1")
            {
                ckb_SepararDatosGastos.Checked = true;
            }
            else
            {
                ckb_SepararDatosGastos.Checked = false;
            }

            string invertirGravadosNoGravados = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveInvertirGravadosNoGravados);

            if (invertirGravadosNoGravados == "1")
            {
                ckb_InvertirOrdenGravados.Checked = true;
            }
            else
            {
                ckb_InvertirOrdenGravados.Checked = false;
            }

            txtNroRemitoFile.Text = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveTextoNroRemitoFile);

            txtTituloGastosNoGravados.Text = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveTituloGastosNoGravados);

            txtTextoImporteNetoA.Text = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveTextoImporteNetoA);

            txtTextoImporteNetoB.Text = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveTextoImporteNetoB);

            txtTextoSubtotalNoGravadosA.Text = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveSubtotalNoGravadosTextoA);
            txtTextoSubtotalNoGravadosB.Text = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveSubtotalNoGravadosTextoB);

            // The items are added here rather than in the designer, and they must be added before
            // Text is assigned below so that the stored paper type can be matched and selected.
            cmbTipoHoja.Items.Add("A4");
            cmbTipoHoja.Items.Add("A3");
            cmbTipoHoja.Items.Add("Legal");
            cmbTipoHoja.Items.Add("Carta");
            cmbTipoHoja.Text = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveTipoHoja);

            txtConceptosGravadosSeparados.Text = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveConceptosGravadosSeparados);
        }

        /// <summary>
        /// This works because the designer sets KeyPreview, so the form sees Escape even while a
        /// child control has focus. Closing this way skips the save handler, so nothing is written
        /// and the report is not reloaded.
        /// </summary>
        private void frmConfiguracionEstetica_KeyDown(object sender, KeyEventArgs e)
        {
            switch (e.KeyCode)
            {
                case Keys.Escape:
                    Close();
                    break;
                default:
                    break;
            }
        }

        /// <summary>
        /// Keeps the number box editable only while independent numbering is ticked. It runs on
        /// user clicks, and also from Load when Load changes the checked state.
        /// </summary>
        private void ckb_NumeracionIndependienteRendicion_CheckedChanged(object sender, EventArgs e)
        {
            if (ckb_NumeracionIndependienteRendicion.Checked)
            {
                txtRendicionNumero.Enabled = true;
            }
            else
            {
                txtRendicionNumero.Enabled = false;
            }
        }
    }
}
