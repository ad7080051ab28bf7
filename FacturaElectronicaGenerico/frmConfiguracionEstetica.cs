/*
 * A settings dialog that shows and edits invoice-layout options kept in the shared
 * Configuracion.Instancia store. When the form loads, it reads each key and sets a check box,
 * radio button, text box or combo box from it. When Guardar is pressed, it writes every control
 * back: check boxes become "1" or "0", the radio group becomes "1", "2" or "3", and text fields
 * are stored as typed. It then asks the frmPrincipal passed to the constructor to reload its
 * invoice report, and closes. Escape closes the form without writing anything, so edits only
 * persist through the Guardar path.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using FacturaElectronica;

namespace FacturaElectronicaGenerico
{
  /// <summary>
  /// Keeps no settings of its own between showings: every value on screen comes from
  /// Configuracion.Instancia in the Load handler and goes back there in btnGuardar_Click.
  /// </summary>
  public  class frmConfiguracionEstetica : Form
    {
        /// <summary>
        /// The form passed to the constructor; it is used only once, after all settings are
        /// written, to reload the invoice report.
        /// </summary>
        private frmPrincipal frmPrincipal;
        private CheckBox chkMargenes;
        private GroupBox groupBox1;
        private RadioButton rdioDespuesDatosFactura;
        private RadioButton rdioFinal;
        private Button btnGuardar;
        private CheckBox chkPuntosValores;
        private CheckBox chkLineaPuntosDetallesValores;
        private CheckBox chkMostrarDatosFacturaSeparados;
        private Label label1;
        private TextBox txtCodigoRemito;
        /// <summary>
        /// Limited to one character by MaxLength in InitializeComponent; an empty value is turned
        /// into a single space when saving.
        /// </summary>
        private TextBox txtCaracterLineaDetalleValor;
        private Label label2;
        private Label label3;
        /// <summary>
        /// A drop-down list with the fixed items "7" to "10" set in InitializeComponent, so the
        /// user can only pick one of those four values.
        /// </summary>
        private ComboBox cmbTamañoLetraDetalle;
        private GroupBox groupBox2;
        private CheckBox chkMostrarTotalNoGravado;
        private CheckBox chkMostrarTotal;
        private CheckBox chkMostrarIVA10;
        private CheckBox chkMostrarIVA21;
        private CheckBox chkMostrarIVA27;
        private CheckBox chkMostrarTotalGravado;
        private CheckBox chkMostrarTotalExento;
        private TextBox txtTextoSubtotalNoGravadosA;
        private Label label4;
        private Label label5;
        private TextBox txtNroRemitoFile;
        private RadioButton rdioPrincipio;
        private TextBox txtTituloGastosNoGravados;
        private Label label6;
        private Label label7;
        /// <summary>
        /// Starts with no items; the four paper names are added in the Load handler before the
        /// stored value is applied.
        /// </summary>
        private ComboBox cmbTipoHoja;
        /// <summary>
        /// InitializeComponent never assigns this, so it stays null and Dispose only runs the base
        /// disposal.
        /// </summary>
        private System.ComponentModel.IContainer components = null;
        private Label label8;
        private TextBox txtConceptosGravadosSeparados;
        private TextBox txtTextoImporteNetoB;
        private Label label10;
        private TextBox txtTextoImporteNetoA;
        private Label label11;
        private TextBox txtTextoSubtotalNoGravadosB;
        private Label label12;
        private GroupBox groupBox3;
        private GroupBox groupBox4;
        private CheckBox ckb_invertirGravados;
        private CheckBox ckb_MostrarNoGravadosEnDetalle;
        private TextBox txt_IVAcuentaTerceros;
        private Label label13;
        private CheckBox cbkMostrarIvaCuentaTerceros;
        private CheckBox ckbOrdernarGastosSegunOrdenDeCarga;
        private PictureBox pictureBox1;

      /// <summary>
      /// Stores the caller's form before the controls are built. It must not be null:
      /// btnGuardar_Click calls CargarReporteFactura on it after saving, and would throw there,
      /// with the settings already written.
      /// </summary>
      public  frmConfiguracionEstetica(frmPrincipal frmPrincipal)
        {
            this.frmPrincipal = frmPrincipal;
            InitializeComponent();
        }

        /// <summary>
        /// Writes every option whether or not the user changed it, then refreshes the main form and
        /// closes. Each key is independent, so the order of the writes does not matter to the
        /// store. The reload must still come after all of them.
        /// </summary>
        private void btnGuardar_Click(object sender, EventArgs e)
        {

            // Each check box is stored as the string "1" when checked and "0" otherwise; the Load
            // handler reads most of these back by testing for "1".
            if (ckbOrdernarGastosSegunOrdenDeCarga.Checked)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveOrdenarGastosSegunOrdenDeCarga, "1");
            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveOrdenarGastosSegunOrdenDeCarga, "0");
            }

            if (cbkMostrarIvaCuentaTerceros.Checked)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarIVACuentaTerceros, "1");
            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarIVACuentaTerceros, "0");
            }



            if (chkMargenes.Checked)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMargenes, "1");
            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMargenes, "0");
            }

            // Maps the radio group to a code: Final is "1", Despues de Datos de Factura is "2",
            // Principio is "3". The three buttons share groupBox1 and rdioFinal starts checked, so
            // one is normally selected. If none were checked, no value would be written and the
            // stored code would stay unchanged.
            if (rdioFinal.Checked)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveUbicacionDescripcion, "1");
            }
            else if(rdioDespuesDatosFactura.Checked)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveUbicacionDescripcion, "2");
            }
            else if (rdioPrincipio.Checked)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveUbicacionDescripcion, "3");
            }

             if (chkPuntosValores.Checked)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClavePuntosValores, "1");
            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClavePuntosValores, "0");
             }

             if (ckb_invertirGravados.Checked)
             {
                 Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveInvertirGravados, "1");
             }
             else
             {
                 Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveInvertirGravados, "0");
             }

             if (chkLineaPuntosDetallesValores.Checked)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveLineaPuntosDetallesValores, "1");
            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveLineaPuntosDetallesValores, "0");
            }

            if (chkMostrarDatosFacturaSeparados.Checked)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarDatosFacturaSeparados, "1");
            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarDatosFacturaSeparados, "0");
             }
            if (ckb_MostrarNoGravadosEnDetalle.Checked)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarNoGravadosEnDetalle, "1");
            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarNoGravadosEnDetalle, "0");
            }

            // Stored verbatim, so an empty box saves an empty string.
            Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveCodigoRemito,txtCodigoRemito.Text);
            // An empty box is saved as " " rather than "", so this key always holds exactly one
            // character. For example, clearing the field and saving stores a space. Reopening the
            // form then shows that space in the box.
            if (txtCaracterLineaDetalleValor.Text.Length!=0)
            {
               Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveCaracterLineaDetalleValor,txtCaracterLineaDetalleValor.Text);
            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveCaracterLineaDetalleValor," ");
            }
            // Because the combo is a drop-down list, Text is one of "7", "8", "9" or "10" when an
            // item is selected. If none is selected, for example because the stored value matched
            // no item at Load, Text is empty.
            Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveTamañoLetraDetalle,cmbTamañoLetraDetalle.Text);



            if (chkMostrarTotalNoGravado.Checked)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarTotalNoGravado, "1");
            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarTotalNoGravado, "0");
            }
            if (chkMostrarTotalExento.Checked)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarTotalExento, "1");
            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarTotalExento, "0");
            }
            if (chkMostrarTotalGravado.Checked)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarTotalGravado, "1");
            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarTotalGravado, "0");
            }
            if (chkMostrarIVA27.Checked)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarTotalIVA27, "1");
            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarTotalIVA27, "0");
            }
            if (chkMostrarIVA21.Checked)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarTotalIVA21, "1");
            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarTotalIVA21, "0");
            }
            if (chkMostrarIVA10.Checked)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarTotalIVA10, "1");
            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarTotalIVA10, "0");
            }
            if (chkMostrarTotal.Checked)
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarTotal, "1");
            }
            else
            {
                Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveMostrarTotal, "0");
            }

           // Free-text labels and lists are written exactly as typed, including empty strings. No
           // trimming or validation is done here.
           Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveTextoNroRemitoFile, txtNroRemitoFile.Text);
           Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveTituloGastosNoGravados, txtTituloGastosNoGravados.Text);
           // The text of the selected paper item, one of "A4", "A3", "Legal" or "Carta" added in
           // the Load handler.
           Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveTipoHoja, cmbTipoHoja.Text);
           // A comma-separated list of codes, according to label8's text; it is stored as one raw
           // string without being split or checked.
           Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveConceptosGravadosSeparados, txtConceptosGravadosSeparados.Text);
           Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveTextoImporteNetoA, txtTextoImporteNetoA.Text);
           Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveTextoImporteNetoB, txtTextoImporteNetoB.Text);
           Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveSubtotalNoGravadosTextoA, txtTextoSubtotalNoGravadosA.Text);
           Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveSubtotalNoGravadosTextoB, txtTextoSubtotalNoGravadosB.Text);

           Configuracion.Instancia.GuardarConfiguracion(Configuracion.Instancia.ClaveIVACuentaTerceros, txt_IVAcuentaTerceros.Text);


            // Called only after every key has been written, so anything the main form reads from
            // Configuracion.Instancia while reloading already sees the new values. Close comes
            // last so the dialog stays up until the reload returns.
            frmPrincipal.CargarReporteFactura();
            this.Close();
        }

        /// <summary>
        /// Mirrors btnGuardar_Click, but the tests are not uniform. Most flags are checked only
        /// when the stored value is exactly "1". The first two flags are checked for anything
        /// except "0", including a missing or empty value. ClaveMargenes changes the box only on an
        /// exact "0" or "1".
        /// </summary>
        private void frmConfiguracionEstetica_Load(object sender, EventArgs e)
        {
            string ordenarFactura = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveOrdenarGastosSegunOrdenDeCarga);
            // Only an exact "0" unchecks, so a null, empty or unexpected value leaves this option
            // turned on.
            if (ordenarFactura == "0")
            {
                ckbOrdernarGastosSegunOrdenDeCarga.Checked = false;
            }
            else
            {
                ckbOrdernarGastosSegunOrdenDeCarga.Checked = true;
            }

            string mostrarIVACuentaTerceros  = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveMostrarIVACuentaTerceros);
            if (mostrarIVACuentaTerceros == "0")
            {
                cbkMostrarIvaCuentaTerceros.Checked = false;
            }
            else
            {
                cbkMostrarIvaCuentaTerceros.Checked = true;
            }

            string margenes = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveMargenes);
            // Any other value leaves the check box in its designer state, which is unchecked.
            if (margenes =="0")
            {
                chkMargenes.Checked = false;

            }
            else if (margenes == "1")
            {
                chkMargenes.Checked = true;
            }
            string descripcion = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveUbicacionDescripcion);
            // Codes other than "1", "2" or "3" select nothing here, so rdioFinal keeps the Checked
            // state set in InitializeComponent.
            if (descripcion == "1")
            {
                rdioFinal.Checked = true;
            }
            else if (descripcion == "2")
            {
                rdioDespuesDatosFactura.Checked = true;
            }
            else if (descripcion == "3")
            {
                rdioPrincipio.Checked = true;
            }
            // The value is read here but applied further down; the reads are independent, so this
            // ordering has no effect.
            string pv = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClavePuntosValores);
            string DetalleNoGravado = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveMostrarNoGravadosEnDetalle);
            if (DetalleNoGravado == "1")
            {
                ckb_MostrarNoGravadosEnDetalle.Checked = true;
            }
            else
            {
                ckb_MostrarNoGravadosEnDetalle.Checked = false;
            }
            string invertirGravados = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveInvertirGravados);
            // The designer starts this box checked, but that default never survives Load: anything
            // other than "1" unchecks it. The same applies to the other two check boxes checked in
            // InitializeComponent.
            if (pv=="1")
            {
                chkPuntosValores.Checked = true;
            }
            else
            {
                chkPuntosValores.Checked = false;
            }
            if (invertirGravados == "1")
            {
                ckb_invertirGravados.Checked = true;
            }
            else
            {
                ckb_invertirGravados.Checked = false;
            }
            string detallevalores = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveLineaPuntosDetallesValores);
            if (detallevalores=="1")
            {
                chkLineaPuntosDetallesValores.Checked = true;
            }
            else
            {
                chkLineaPuntosDetallesValores.Checked = false;
            }

            string dfs = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveMostrarDatosFacturaSeparados);
            if (dfs == "1")
            {
                chkMostrarDatosFacturaSeparados.Checked = true;
            }
            else
            {
                chkMostrarDatosFacturaSeparados.Checked = false;
            }
            txtCodigoRemito.Text = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveCodigoRemito);
            // A value saved as " " for an empty field comes back as a single space.
            txtCaracterLineaDetalleValor.Text = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveCaracterLineaDetalleValor);
            // The combo is a drop-down list, so this selects the matching item. If the stored text
            // is not one of "7" to "10", no item is selected and the next save writes an empty
            // string.
            cmbTamañoLetraDetalle.Text = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveTamañoLetraDetalle);
            txt_IVAcuentaTerceros.Text= Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveIVACuentaTerceros);


            string totalNoGravado = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveMostrarTotalNoGravado);
            if (totalNoGravado == "1")
            {
                chkMostrarTotalNoGravado.Checked = true;
            }
            else
            {
                chkMostrarTotalNoGravado.Checked = false;
            }
            string totalExento = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveMostrarTotalExento);
            if (totalExento =="1")
            {
                chkMostrarTotalExento.Checked = true;
            }
            else
            {
                chkMostrarTotalExento.Checked = false;
            }
            string totalGravado = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveMostrarTotalGravado);
            if (totalGravado == "1")
            {
                chkMostrarTotalGravado.Checked = true;
            }
            else
            {
                chkMostrarTotalGravado.Checked = false;
            }
            string iva27 = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveMostrarTotalIVA27);
            if (iva27 == "1")
            {
                chkMostrarIVA27.Checked = true;
            }
            else
            {
                chkMostrarIVA27.Checked = false;
            }
            string iva21 = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveMostrarTotalIVA21);
            if (iva21 == "1")
            {
                chkMostrarIVA21.Checked = true;
            }
            else
            {
                chkMostrarIVA21.Checked = false;
            }
            string iva10 = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveMostrarTotalIVA10);
            if (iva10 == "1")
            {
                chkMostrarIVA10.Checked = true;
            }
            else
            {
                chkMostrarIVA10.Checked = false;
            }

            string total = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveMostrarTotal);
            if (total == "1")
            {
                chkMostrarTotal.Checked = true;
            }
            else
            {
                chkMostrarTotal.Checked = false;
            }
          
            txtNroRemitoFile.Text = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveTextoNroRemitoFile);
            txtTituloGastosNoGravados.Text = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveTituloGastosNoGravados);

            txtTextoImporteNetoA.Text = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveTextoImporteNetoA);
            txtTextoImporteNetoB.Text = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveTextoImporteNetoB);
            txtTextoSubtotalNoGravadosA.Text = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveSubtotalNoGravadosTextoA);
            txtTextoSubtotalNoGravadosB.Text = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveSubtotalNoGravadosTextoB);




            // The items must be added before assigning Text just below. On a drop-down list, Text
            // can only select an existing item, so doing it in the other order would leave the
            // paper type blank.
            cmbTipoHoja.Items.Add("A4");
            cmbTipoHoja.Items.Add("A3");
            cmbTipoHoja.Items.Add("Legal");
            cmbTipoHoja.Items.Add("Carta");
            cmbTipoHoja.Text = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveTipoHoja);
            txtConceptosGravadosSeparados.Text = Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveConceptosGravadosSeparados);
        }

        /// <summary>
        /// KeyPreview is set in InitializeComponent, so the form receives Escape even while a child
        /// control has focus. Closing here skips btnGuardar_Click, which discards any unsaved
        /// edits.
        /// </summary>
        private void frmConfiguracionEstetica_KeyDown(object sender, KeyEventArgs e)
        {
            switch (e.KeyCode)
            { 
                case Keys.Escape :
                    this.Close();
                    break;
            }
            
        }
        /// <summary> 
        /// Limpiar los recursos que se estén utilizando.
        /// </summary>
        /// <param name="disposing">true si los recursos administrados se deben eliminar; false en caso contrario.</param>
        protected override void Dispose(bool disposing)
        {
            // components is never assigned in this form, so this branch does not run and disposal
            // falls through to the base class.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Creates and places every control, and sets the defaults the Load handler may override.
        /// rdioFinal and three display check boxes start checked. It also wires the Guardar click,
        /// Load and KeyDown handlers. The window is a fixed tool window, centred on screen and kept
        /// above other windows.
        /// </summary>
        private void InitializeComponent()
        {
            this.chkMargenes = new System.Windows.Forms.CheckBox();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.rdioPrincipio = new System.Windows.Forms.RadioButton();
            this.rdioDespuesDatosFactura = new System.Windows.Forms.RadioButton();
            this.rdioFinal = new System.Windows.Forms.RadioButton();
            this.btnGuardar = new System.Windows.Forms.Button();
            this.chkPuntosValores = new System.Windows.Forms.CheckBox();
            this.chkLineaPuntosDetallesValores = new System.Windows.Forms.CheckBox();
            this.chkMostrarDatosFacturaSeparados = new System.Windows.Forms.CheckBox();
            this.label1 = new System.Windows.Forms.Label();
            this.txtCodigoRemito = new System.Windows.Forms.TextBox();
            this.txtCaracterLineaDetalleValor = new System.Windows.Forms.TextBox();
            this.label2 = new System.Windows.Forms.Label();
            this.label3 = new System.Windows.Forms.Label();
            this.cmbTamañoLetraDetalle = new System.Windows.Forms.ComboBox();
            this.groupBox2 = new System.Windows.Forms.GroupBox();
            this.chkMostrarTotal = new System.Windows.Forms.CheckBox();
            this.chkMostrarIVA10 = new System.Windows.Forms.CheckBox();
            this.chkMostrarIVA21 = new System.Windows.Forms.CheckBox();
            this.chkMostrarIVA27 = new System.Windows.Forms.CheckBox();
            this.chkMostrarTotalGravado = new System.Windows.Forms.CheckBox();
            this.chkMostrarTotalExento = new System.Windows.Forms.CheckBox();
            this.chkMostrarTotalNoGravado = new System.Windows.Forms.CheckBox();
            this.txtTextoSubtotalNoGravadosA = new System.Windows.Forms.TextBox();
            this.label4 = new System.Windows.Forms.Label();
            this.label5 = new System.Windows.Forms.Label();
            this.txtNroRemitoFile = new System.Windows.Forms.TextBox();
            this.txtTituloGastosNoGravados = new System.Windows.Forms.TextBox();
            this.label6 = new System.Windows.Forms.Label();
            this.label7 = new System.Windows.Forms.Label();
            this.cmbTipoHoja = new System.Windows.Forms.ComboBox();
            this.label8 = new System.Windows.Forms.Label();
            this.txtConceptosGravadosSeparados = new System.Windows.Forms.TextBox();
            this.txtTextoImporteNetoB = new System.Windows.Forms.TextBox();
            this.label10 = new System.Windows.Forms.Label();
            this.txtTextoImporteNetoA = new System.Windows.Forms.TextBox();
            this.label11 = new System.Windows.Forms.Label();
            this.txtTextoSubtotalNoGravadosB = new System.Windows.Forms.TextBox();
            this.label12 = new System.Windows.Forms.Label();
            this.groupBox3 = new System.Windows.Forms.GroupBox();
            this.ckb_MostrarNoGravadosEnDetalle = new System.Windows.Forms.CheckBox();
            this.groupBox4 = new System.Windows.Forms.GroupBox();
            this.ckb_invertirGravados = new System.Windows.Forms.CheckBox();
            this.txt_IVAcuentaTerceros = new System.Windows.Forms.TextBox();
            this.label13 = new System.Windows.Forms.Label();
            this.cbkMostrarIvaCuentaTerceros = new System.Windows.Forms.CheckBox();
            this.ckbOrdernarGastosSegunOrdenDeCarga = new System.Windows.Forms.CheckBox();
            this.pictureBox1 = new System.Windows.Forms.PictureBox();
            this.groupBox1.SuspendLayout();
            this.groupBox2.SuspendLayout();
            this.groupBox3.SuspendLayout();
            this.groupBox4.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).BeginInit();
            this.SuspendLayout();
            // 
            // chkMargenes
            // 
            this.chkMargenes.AutoSize = true;
            this.chkMargenes.Location = new System.Drawing.Point(12, 30);
            this.chkMargenes.Name = "chkMargenes";
            this.chkMargenes.Size = new System.Drawing.Size(113, 17);
            this.chkMargenes.TabIndex = 0;
            this.chkMargenes.Text = "Agregar Margenes";
            this.chkMargenes.UseVisualStyleBackColor = true;
            // 
            // groupBox1
            // 
            this.groupBox1.Controls.Add(this.rdioPrincipio);
            this.groupBox1.Controls.Add(this.rdioDespuesDatosFactura);
            this.groupBox1.Controls.Add(this.rdioFinal);
            this.groupBox1.Location = new System.Drawing.Point(12, 63);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(260, 118);
            this.groupBox1.TabIndex = 1;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "Descripcion";
            // 
            // rdioPrincipio
            // 
            this.rdioPrincipio.AutoSize = true;
            this.rdioPrincipio.Location = new System.Drawing.Point(6, 90);
            this.rdioPrincipio.Name = "rdioPrincipio";
            this.rdioPrincipio.Size = new System.Drawing.Size(65, 17);
            this.rdioPrincipio.TabIndex = 2;
            this.rdioPrincipio.Text = "Principio";
            this.rdioPrincipio.UseVisualStyleBackColor = true;
            // 
            // rdioDespuesDatosFactura
            // 
            this.rdioDespuesDatosFactura.AutoSize = true;
            this.rdioDespuesDatosFactura.Location = new System.Drawing.Point(6, 63);
            this.rdioDespuesDatosFactura.Name = "rdioDespuesDatosFactura";
            this.rdioDespuesDatosFactura.Size = new System.Drawing.Size(167, 17);
            this.rdioDespuesDatosFactura.TabIndex = 1;
            this.rdioDespuesDatosFactura.Text = "Despues de Datos de Factura";
            this.rdioDespuesDatosFactura.UseVisualStyleBackColor = true;
            // 
            // rdioFinal
            // 
            this.rdioFinal.AutoSize = true;
            this.rdioFinal.Checked = true;
            this.rdioFinal.Location = new System.Drawing.Point(6, 31);
            this.rdioFinal.Name = "rdioFinal";
            this.rdioFinal.Size = new System.Drawing.Size(47, 17);
            this.rdioFinal.TabIndex = 0;
            this.rdioFinal.TabStop = true;
            this.rdioFinal.Text = "Final";
            this.rdioFinal.UseVisualStyleBackColor = true;
            // 
            // btnGuardar
            // 
            this.btnGuardar.Location = new System.Drawing.Point(339, 485);
            this.btnGuardar.Name = "btnGuardar";
            this.btnGuardar.Size = new System.Drawing.Size(111, 35);
            this.btnGuardar.TabIndex = 2;
            this.btnGuardar.Text = "Guardar";
            this.btnGuardar.UseVisualStyleBackColor = true;
            this.btnGuardar.Click += new System.EventHandler(this.btnGuardar_Click);
            // 
            // chkPuntosValores
            // 
            this.chkPuntosValores.AutoSize = true;
            this.chkPuntosValores.Checked = true;
            this.chkPuntosValores.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkPuntosValores.Location = new System.Drawing.Point(12, 195);
            this.chkPuntosValores.Name = "chkPuntosValores";
            this.chkPuntosValores.Size = new System.Drawing.Size(148, 17);
            this.chkPuntosValores.TabIndex = 3;
            this.chkPuntosValores.Text = "Mostrar puntos en valores";
            this.chkPuntosValores.UseVisualStyleBackColor = true;
            // 
            // chkLineaPuntosDetallesValores
            // 
            this.chkLineaPuntosDetallesValores.AutoSize = true;
            this.chkLineaPuntosDetallesValores.Checked = true;
            this.chkLineaPuntosDetallesValores.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkLineaPuntosDetallesValores.Location = new System.Drawing.Point(12, 227);
            this.chkLineaPuntosDetallesValores.Name = "chkLineaPuntosDetallesValores";
            this.chkLineaPuntosDetallesValores.Size = new System.Drawing.Size(247, 17);
            this.chkLineaPuntosDetallesValores.TabIndex = 4;
            this.chkLineaPuntosDetallesValores.Text = "Mostrar linea de puntos entre detalles y valores";
            this.chkLineaPuntosDetallesValores.UseVisualStyleBackColor = true;
            // 
            // chkMostrarDatosFacturaSeparados
            // 
            this.chkMostrarDatosFacturaSeparados.AutoSize = true;
            this.chkMostrarDatosFacturaSeparados.Checked = true;
            this.chkMostrarDatosFacturaSeparados.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkMostrarDatosFacturaSeparados.Location = new System.Drawing.Point(12, 259);
            this.chkMostrarDatosFacturaSeparados.Name = "chkMostrarDatosFacturaSeparados";
            this.chkMostrarDatosFacturaSeparados.Size = new System.Drawing.Size(200, 17);
            this.chkMostrarDatosFacturaSeparados.TabIndex = 5;
            this.chkMostrarDatosFacturaSeparados.Text = "Mostrar Datos de Factura Separados";
            this.chkMostrarDatosFacturaSeparados.UseVisualStyleBackColor = true;
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(12, 354);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(79, 13);
            this.label1.TabIndex = 6;
            this.label1.Text = "Codigo Remito:";
            // 
            // txtCodigoRemito
            // 
            this.txtCodigoRemito.Location = new System.Drawing.Point(97, 351);
            this.txtCodigoRemito.Name = "txtCodigoRemito";
            this.txtCodigoRemito.Size = new System.Drawing.Size(100, 20);
            this.txtCodigoRemito.TabIndex = 7;
            // 
            // txtCaracterLineaDetalleValor
            // 
            this.txtCaracterLineaDetalleValor.Location = new System.Drawing.Point(155, 386);
            this.txtCaracterLineaDetalleValor.MaxLength = 1;
            this.txtCaracterLineaDetalleValor.Name = "txtCaracterLineaDetalleValor";
            this.txtCaracterLineaDetalleValor.Size = new System.Drawing.Size(42, 20);
            this.txtCaracterLineaDetalleValor.TabIndex = 9;
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Location = new System.Drawing.Point(12, 389);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(138, 13);
            this.label2.TabIndex = 8;
            this.label2.Text = "Caracter linea Detalle Valor:";
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Location = new System.Drawing.Point(15, 439);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(112, 13);
            this.label3.TabIndex = 10;
            this.label3.Text = "Tamaño Letra Detalle:";
            // 
            // cmbTamañoLetraDetalle
            // 
            this.cmbTamañoLetraDetalle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cmbTamañoLetraDetalle.FormattingEnabled = true;
            this.cmbTamañoLetraDetalle.Items.AddRange(new object[] {
            "7",
            "8",
            "9",
            "10"});
            this.cmbTamañoLetraDetalle.Location = new System.Drawing.Point(124, 436);
            this.cmbTamañoLetraDetalle.Name = "cmbTamañoLetraDetalle";
            this.cmbTamañoLetraDetalle.Size = new System.Drawing.Size(49, 21);
            this.cmbTamañoLetraDetalle.TabIndex = 12;
            // 
            // groupBox2
            // 
            this.groupBox2.Controls.Add(this.chkMostrarTotal);
            this.groupBox2.Controls.Add(this.chkMostrarIVA10);
            this.groupBox2.Controls.Add(this.chkMostrarIVA21);
            this.groupBox2.Controls.Add(this.chkMostrarIVA27);
            this.groupBox2.Controls.Add(this.chkMostrarTotalGravado);
            this.groupBox2.Controls.Add(this.chkMostrarTotalExento);
            this.groupBox2.Controls.Add(this.chkMostrarTotalNoGravado);
            this.groupBox2.Location = new System.Drawing.Point(287, 30);
            this.groupBox2.Name = "groupBox2";
            this.groupBox2.Size = new System.Drawing.Size(236, 196);
            this.groupBox2.TabIndex = 13;
            this.groupBox2.TabStop = false;
            this.groupBox2.Text = "Totales";
            // 
            // chkMostrarTotal
            // 
            this.chkMostrarTotal.AutoSize = true;
            this.chkMostrarTotal.Location = new System.Drawing.Point(6, 170);
            this.chkMostrarTotal.Name = "chkMostrarTotal";
            this.chkMostrarTotal.Size = new System.Drawing.Size(88, 17);
            this.chkMostrarTotal.TabIndex = 14;
            this.chkMostrarTotal.Text = "Mostrar Total";
            this.chkMostrarTotal.UseVisualStyleBackColor = true;
            // 
            // chkMostrarIVA10
            // 
            this.chkMostrarIVA10.AutoSize = true;
            this.chkMostrarIVA10.Location = new System.Drawing.Point(6, 147);
            this.chkMostrarIVA10.Name = "chkMostrarIVA10";
            this.chkMostrarIVA10.Size = new System.Drawing.Size(113, 17);
            this.chkMostrarIVA10.TabIndex = 14;
            this.chkMostrarIVA10.Text = "Mostrar IVA 10,5%";
            this.chkMostrarIVA10.UseVisualStyleBackColor = true;
            // 
            // chkMostrarIVA21
            // 
            this.chkMostrarIVA21.AutoSize = true;
            this.chkMostrarIVA21.Location = new System.Drawing.Point(6, 124);
            this.chkMostrarIVA21.Name = "chkMostrarIVA21";
            this.chkMostrarIVA21.Size = new System.Drawing.Size(104, 17);
            this.chkMostrarIVA21.TabIndex = 14;
            this.chkMostrarIVA21.Text = "Mostrar IVA 21%";
            this.chkMostrarIVA21.UseVisualStyleBackColor = true;
            // 
            // chkMostrarIVA27
            // 
            this.chkMostrarIVA27.AutoSize = true;
            this.chkMostrarIVA27.Location = new System.Drawing.Point(6, 101);
            this.chkMostrarIVA27.Name = "chkMostrarIVA27";
            this.chkMostrarIVA27.Size = new System.Drawing.Size(104, 17);
            this.chkMostrarIVA27.TabIndex = 3;
            this.chkMostrarIVA27.Text = "Mostrar IVA 27%";
            this.chkMostrarIVA27.UseVisualStyleBackColor = true;
            // 
            // chkMostrarTotalGravado
            // 
            this.chkMostrarTotalGravado.AutoSize = true;
            this.chkMostrarTotalGravado.Location = new System.Drawing.Point(6, 78);
            this.chkMostrarTotalGravado.Name = "chkMostrarTotalGravado";
            this.chkMostrarTotalGravado.Size = new System.Drawing.Size(132, 17);
            this.chkMostrarTotalGravado.TabIndex = 2;
            this.chkMostrarTotalGravado.Text = "Mostrar Total Gravado";
            this.chkMostrarTotalGravado.UseVisualStyleBackColor = true;
            // 
            // chkMostrarTotalExento
            // 
            this.chkMostrarTotalExento.AutoSize = true;
            this.chkMostrarTotalExento.Location = new System.Drawing.Point(6, 55);
            this.chkMostrarTotalExento.Name = "chkMostrarTotalExento";
            this.chkMostrarTotalExento.Size = new System.Drawing.Size(124, 17);
            this.chkMostrarTotalExento.TabIndex = 1;
            this.chkMostrarTotalExento.Text = "Mostrar Total Exento";
            this.chkMostrarTotalExento.UseVisualStyleBackColor = true;
            // 
            // chkMostrarTotalNoGravado
            // 
            this.chkMostrarTotalNoGravado.AutoSize = true;
            this.chkMostrarTotalNoGravado.Location = new System.Drawing.Point(6, 32);
            this.chkMostrarTotalNoGravado.Name = "chkMostrarTotalNoGravado";
            this.chkMostrarTotalNoGravado.Size = new System.Drawing.Size(149, 17);
            this.chkMostrarTotalNoGravado.TabIndex = 0;
            this.chkMostrarTotalNoGravado.Text = "Mostrar Total No Gravado";
            this.chkMostrarTotalNoGravado.UseVisualStyleBackColor = true;
            // 
            // txtTextoSubtotalNoGravadosA
            // 
            this.txtTextoSubtotalNoGravadosA.Location = new System.Drawing.Point(577, 65);
            this.txtTextoSubtotalNoGravadosA.Name = "txtTextoSubtotalNoGravadosA";
            this.txtTextoSubtotalNoGravadosA.Size = new System.Drawing.Size(236, 20);
            this.txtTextoSubtotalNoGravadosA.TabIndex = 14;
            // 
            // label4
            // 
            this.label4.AutoSize = true;
            this.label4.Location = new System.Drawing.Point(577, 48);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(194, 13);
            this.label4.TabIndex = 15;
            this.label4.Text = "Texto Detalle Subtotal No Gravados (A)";
            // 
            // label5
            // 
            this.label5.AutoSize = true;
            this.label5.Location = new System.Drawing.Point(287, 234);
            this.label5.Name = "label5";
            this.label5.Size = new System.Drawing.Size(111, 13);
            this.label5.TabIndex = 16;
            this.label5.Text = "Texto Nro Remito/File";
            // 
            // txtNroRemitoFile
            // 
            this.txtNroRemitoFile.Location = new System.Drawing.Point(287, 250);
            this.txtNroRemitoFile.Name = "txtNroRemitoFile";
            this.txtNroRemitoFile.Size = new System.Drawing.Size(236, 20);
            this.txtNroRemitoFile.TabIndex = 17;
            // 
            // txtTituloGastosNoGravados
            // 
            this.txtTituloGastosNoGravados.Location = new System.Drawing.Point(287, 302);
            this.txtTituloGastosNoGravados.Name = "txtTituloGastosNoGravados";
            this.txtTituloGastosNoGravados.Size = new System.Drawing.Size(236, 20);
            this.txtTituloGastosNoGravados.TabIndex = 19;
            // 
            // label6
            // 
            this.label6.AutoSize = true;
            this.label6.Location = new System.Drawing.Point(287, 286);
            this.label6.Name = "label6";
            this.label6.Size = new System.Drawing.Size(133, 13);
            this.label6.TabIndex = 18;
            this.label6.Text = "Titulo Gastos no Gravados";
            // 
            // label7
            // 
            this.label7.AutoSize = true;
            this.label7.Location = new System.Drawing.Point(15, 488);
            this.label7.Name = "label7";
            this.label7.Size = new System.Drawing.Size(68, 13);
            this.label7.TabIndex = 20;
            this.label7.Text = "Tipo de Hoja";
            // 
            // cmbTipoHoja
            // 
            this.cmbTipoHoja.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cmbTipoHoja.FormattingEnabled = true;
            this.cmbTipoHoja.Location = new System.Drawing.Point(93, 480);
            this.cmbTipoHoja.Margin = new System.Windows.Forms.Padding(2);
            this.cmbTipoHoja.Name = "cmbTipoHoja";
            this.cmbTipoHoja.Size = new System.Drawing.Size(92, 21);
            this.cmbTipoHoja.TabIndex = 21;
            // 
            // label8
            // 
            this.label8.AutoSize = true;
            this.label8.Location = new System.Drawing.Point(290, 410);
            this.label8.Name = "label8";
            this.label8.Size = new System.Drawing.Size(342, 13);
            this.label8.TabIndex = 22;
            this.label8.Text = "Conceptos Gravados Separados (escribir codigos separados por coma)";
            // 
            // txtConceptosGravadosSeparados
            // 
            this.txtConceptosGravadosSeparados.Location = new System.Drawing.Point(293, 426);
            this.txtConceptosGravadosSeparados.Name = "txtConceptosGravadosSeparados";
            this.txtConceptosGravadosSeparados.Size = new System.Drawing.Size(158, 20);
            this.txtConceptosGravadosSeparados.TabIndex = 23;
            // 
            // txtTextoImporteNetoB
            // 
            this.txtTextoImporteNetoB.Location = new System.Drawing.Point(577, 314);
            this.txtTextoImporteNetoB.Name = "txtTextoImporteNetoB";
            this.txtTextoImporteNetoB.Size = new System.Drawing.Size(236, 20);
            this.txtTextoImporteNetoB.TabIndex = 26;
            // 
            // label10
            // 
            this.label10.AutoSize = true;
            this.label10.Location = new System.Drawing.Point(23, 60);
            this.label10.Name = "label10";
            this.label10.Size = new System.Drawing.Size(114, 13);
            this.label10.TabIndex = 25;
            this.label10.Text = "Texto Importe Neto (B)";
            // 
            // txtTextoImporteNetoA
            // 
            this.txtTextoImporteNetoA.Location = new System.Drawing.Point(577, 271);
            this.txtTextoImporteNetoA.Name = "txtTextoImporteNetoA";
            this.txtTextoImporteNetoA.Size = new System.Drawing.Size(236, 20);
            this.txtTextoImporteNetoA.TabIndex = 27;
            // 
            // label11
            // 
            this.label11.AutoSize = true;
            this.label11.Location = new System.Drawing.Point(23, 16);
            this.label11.Name = "label11";
            this.label11.Size = new System.Drawing.Size(114, 13);
            this.label11.TabIndex = 28;
            this.label11.Text = "Texto Importe Neto (A)";
            // 
            // txtTextoSubtotalNoGravadosB
            // 
            this.txtTextoSubtotalNoGravadosB.Location = new System.Drawing.Point(577, 110);
            this.txtTextoSubtotalNoGravadosB.Name = "txtTextoSubtotalNoGravadosB";
            this.txtTextoSubtotalNoGravadosB.Size = new System.Drawing.Size(236, 20);
            this.txtTextoSubtotalNoGravadosB.TabIndex = 29;
            // 
            // label12
            // 
            this.label12.AutoSize = true;
            this.label12.Location = new System.Drawing.Point(577, 93);
            this.label12.Name = "label12";
            this.label12.Size = new System.Drawing.Size(194, 13);
            this.label12.TabIndex = 30;
            this.label12.Text = "Texto Detalle Subtotal No Gravados (B)";
            // 
            // groupBox3
            // 
            this.groupBox3.Controls.Add(this.ckb_MostrarNoGravadosEnDetalle);
            this.groupBox3.Location = new System.Drawing.Point(551, 30);
            this.groupBox3.Name = "groupBox3";
            this.groupBox3.Size = new System.Drawing.Size(275, 169);
            this.groupBox3.TabIndex = 31;
            this.groupBox3.TabStop = false;
            this.groupBox3.Text = "Detalle:";
            // 
            // ckb_MostrarNoGravadosEnDetalle
            // 
            this.ckb_MostrarNoGravadosEnDetalle.AutoSize = true;
            this.ckb_MostrarNoGravadosEnDetalle.Location = new System.Drawing.Point(29, 114);
            this.ckb_MostrarNoGravadosEnDetalle.Name = "ckb_MostrarNoGravadosEnDetalle";
            this.ckb_MostrarNoGravadosEnDetalle.Size = new System.Drawing.Size(127, 17);
            this.ckb_MostrarNoGravadosEnDetalle.TabIndex = 0;
            this.ckb_MostrarNoGravadosEnDetalle.Text = "Mostrar No Gravados";
            this.ckb_MostrarNoGravadosEnDetalle.UseVisualStyleBackColor = true;
            // 
            // groupBox4
            // 
            this.groupBox4.Controls.Add(this.label11);
            this.groupBox4.Controls.Add(this.label10);
            this.groupBox4.Location = new System.Drawing.Point(551, 239);
            this.groupBox4.Name = "groupBox4";
            this.groupBox4.Size = new System.Drawing.Size(275, 111);
            this.groupBox4.TabIndex = 32;
            this.groupBox4.TabStop = false;
            this.groupBox4.Text = "Detalle de Totales:";
            // 
            // ckb_invertirGravados
            // 
            this.ckb_invertirGravados.AutoSize = true;
            this.ckb_invertirGravados.Location = new System.Drawing.Point(12, 293);
            this.ckb_invertirGravados.Name = "ckb_invertirGravados";
            this.ckb_invertirGravados.Size = new System.Drawing.Size(107, 17);
            this.ckb_invertirGravados.TabIndex = 34;
            this.ckb_invertirGravados.Text = "Invertir Gravados";
            this.ckb_invertirGravados.UseVisualStyleBackColor = true;
            // 
            // txt_IVAcuentaTerceros
            // 
            this.txt_IVAcuentaTerceros.Location = new System.Drawing.Point(287, 361);
            this.txt_IVAcuentaTerceros.Name = "txt_IVAcuentaTerceros";
            this.txt_IVAcuentaTerceros.Size = new System.Drawing.Size(236, 20);
            this.txt_IVAcuentaTerceros.TabIndex = 36;
            // 
            // label13
            // 
            this.label13.AutoSize = true;
            this.label13.Location = new System.Drawing.Point(287, 345);
            this.label13.Name = "label13";
            this.label13.Size = new System.Drawing.Size(106, 13);
            this.label13.TabIndex = 35;
            this.label13.Text = "IVA Cuenta Terceros";
            // 
            // cbkMostrarIvaCuentaTerceros
            // 
            this.cbkMostrarIvaCuentaTerceros.AutoSize = true;
            this.cbkMostrarIvaCuentaTerceros.Location = new System.Drawing.Point(293, 452);
            this.cbkMostrarIvaCuentaTerceros.Name = "cbkMostrarIvaCuentaTerceros";
            this.cbkMostrarIvaCuentaTerceros.Size = new System.Drawing.Size(158, 17);
            this.cbkMostrarIvaCuentaTerceros.TabIndex = 37;
            this.cbkMostrarIvaCuentaTerceros.Text = "Motrar IVA Cuenta Terceros";
            this.cbkMostrarIvaCuentaTerceros.UseVisualStyleBackColor = true;
            // 
            // ckbOrdernarGastosSegunOrdenDeCarga
            // 
            this.ckbOrdernarGastosSegunOrdenDeCarga.AutoSize = true;
            this.ckbOrdernarGastosSegunOrdenDeCarga.Location = new System.Drawing.Point(12, 321);
            this.ckbOrdernarGastosSegunOrdenDeCarga.Name = "ckbOrdernarGastosSegunOrdenDeCarga";
            this.ckbOrdernarGastosSegunOrdenDeCarga.Size = new System.Drawing.Size(208, 17);
            this.ckbOrdernarGastosSegunOrdenDeCarga.TabIndex = 38;
            this.ckbOrdernarGastosSegunOrdenDeCarga.Text = "Ordenar  gastos segun orden de carga";
            this.ckbOrdernarGastosSegunOrdenDeCarga.UseVisualStyleBackColor = true;
            // 
            // pictureBox1
            // 
            this.pictureBox1.Image = global::FacturaElectronicaGenerico.Properties.Resources.Toolbox_Red_icon_icons_com_55217;
            this.pictureBox1.Location = new System.Drawing.Point(681, 372);
            this.pictureBox1.Name = "pictureBox1";
            this.pictureBox1.Size = new System.Drawing.Size(128, 116);
            this.pictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage;
            this.pictureBox1.TabIndex = 39;
            this.pictureBox1.TabStop = false;
            // 
            // frmConfiguracionEstetica
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.White;
            this.ClientSize = new System.Drawing.Size(836, 532);
            this.Controls.Add(this.pictureBox1);
            this.Controls.Add(this.ckbOrdernarGastosSegunOrdenDeCarga);
            this.Controls.Add(this.cbkMostrarIvaCuentaTerceros);
            this.Controls.Add(this.txt_IVAcuentaTerceros);
            this.Controls.Add(this.label13);
            this.Controls.Add(this.ckb_invertirGravados);
            this.Controls.Add(this.label12);
            this.Controls.Add(this.txtTextoSubtotalNoGravadosB);
            this.Controls.Add(this.txtTextoImporteNetoA);
            this.Controls.Add(this.txtTextoImporteNetoB);
            this.Controls.Add(this.txtConceptosGravadosSeparados);
            this.Controls.Add(this.label8);
            this.Controls.Add(this.cmbTipoHoja);
            this.Controls.Add(this.label7);
            this.Controls.Add(this.txtTituloGastosNoGravados);
            this.Controls.Add(this.label6);
            this.Controls.Add(this.txtNroRemitoFile);
            this.Controls.Add(this.label5);
            this.Controls.Add(this.label4);
            this.Controls.Add(this.txtTextoSubtotalNoGravadosA);
            this.Controls.Add(this.groupBox2);
            this.Controls.Add(this.cmbTamañoLetraDetalle);
            this.Controls.Add(this.label3);
            this.Controls.Add(this.txtCaracterLineaDetalleValor);
            this.Controls.Add(this.label2);
            this.Controls.Add(this.txtCodigoRemito);
            this.Controls.Add(this.label1);
            this.Controls.Add(this.chkMostrarDatosFacturaSeparados);
            this.Controls.Add(this.chkLineaPuntosDetallesValores);
            this.Controls.Add(this.chkPuntosValores);
            this.Controls.Add(this.btnGuardar);
            this.Controls.Add(this.groupBox1);
            this.Controls.Add(this.chkMargenes);
            this.Controls.Add(this.groupBox3);
            this.Controls.Add(this.groupBox4);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow;
            this.KeyPreview = true;
            this.Name = "frmConfiguracionEstetica";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Configuracion Estetica";
            this.TopMost = true;
            this.Load += new System.EventHandler(this.frmConfiguracionEstetica_Load);
            this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.frmConfiguracionEstetica_KeyDown);
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            this.groupBox2.ResumeLayout(false);
            this.groupBox2.PerformLayout();
            this.groupBox3.ResumeLayout(false);
            this.groupBox3.PerformLayout();
            this.groupBox4.ResumeLayout(false);
            this.groupBox4.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }
    }
}
