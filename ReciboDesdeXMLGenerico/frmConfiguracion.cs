/*
 * Lets the user edit issuer details kept in the executable's appSettings and apply them to an open
 * report viewer. The constructor fills the text boxes and the logo checkbox from the cached
 * settings. Saving first sends every field, one parameter at a time, to the viewer's local report.
 * It then writes the same values into the config file, refreshes the cached section and closes the
 * form. The picture box beside the logo path opens a file dialog that only fills the path box, and
 * nothing is stored until saving.
 */
using System;
using System.ComponentModel;
using System.Configuration;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

using Microsoft.Reporting.WinForms;

namespace ReciboDesdeXMLGenerico
{
    /// <summary>
    /// Edits the issuer data stored in the exe's appSettings and pushes the same values into the
    /// report this form was opened with.
    /// </summary>
    public class frmConfiguracion : Form
    {
        /// <summary>
        /// Supplied by the caller and used only in AgregarParametroFactura. Its local report must
        /// declare every parameter name this form sets.
        /// </summary>
        private ReportViewer Report;

        private Label label1;
        private TextBox txtCUIT;
        private TextBox txtIngresosBrutos;
        private Label label2;
        private TextBox txtFechaInicioActividades;
        private Label label3;
        private Button btnGuardar;
        private Label label5;
        private TextBox txtRutaLogo;
        private PictureBox pictBuscarLogo;
        private OpenFileDialog openFileDialog1;
        private TextBox txtRazonSocial;
        private Label label4;
        private TextBox txtDomicilioComercial;
        private Label label6;
        private TextBox txtDatosContacto;
        private Label label7;
        private TextBox txtCondicionIVA;
        private Label label8;
        private CheckBox chkSoloMostrarLogo;
        private IContainer components = null;

        public frmConfiguracion(ReportViewer Report)
        {
            // The viewer is kept only so saving can update its parameters. The form does not
            // dispose it.
            this.Report = Report;
            // This must run before the reads below, because the text boxes and the checkbox are
            // created here and are null until then.
            InitializeComponent();
            // A missing key yields null, which a TextBox shows as an empty string.
            txtRazonSocial.Text = ConfigurationManager.AppSettings["RazonSocial"];
            txtDomicilioComercial.Text = ConfigurationManager.AppSettings["DomicilioComercial"];
            txtDatosContacto.Text = ConfigurationManager.AppSettings["DatosContacto"];
            txtCondicionIVA.Text = ConfigurationManager.AppSettings["CondicionIVA"];
            txtCUIT.Text = ConfigurationManager.AppSettings["CUIT"];
            txtIngresosBrutos.Text = ConfigurationManager.AppSettings["IngresosBrutos"];
            txtFechaInicioActividades.Text = ConfigurationManager.AppSettings["FechaInicioActividades"];
            txtRutaLogo.Text = ConfigurationManager.AppSettings["RutaLogo"];

            // This key has to be present in appSettings, because its value is trimmed directly.
            string mostrarSoloLogo = ConfigurationManager.AppSettings["SoloMostrarLogo"];
            // Only "1", ignoring surrounding spaces, checks the box. Any other stored value leaves
            // it unchecked.
            if(mostrarSoloLogo.Trim() == "1")
            {

                chkSoloMostrarLogo.Checked = true;
            }
            else
            {
                chkSoloMostrarLogo.Checked = false;
            }
        }

        /// <summary>
        /// The report parameters are updated from the text boxes first, then the same values are
        /// written to the config file, and the form closes.
        /// </summary>
        private void btnGuardar_Click(object sender, EventArgs e)
        {
            //agrego los datos al cargar en memoria
            CargarDatosPersonalizados();

            // Modifica las entrada en el archivo de configuracion
            // Abrir configuracion
            Configuration Config = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None);
            // Each key must already exist in the file, because these lines only update values and
            // never add entries.
            KeyValueConfigurationCollection settings = Config.AppSettings.Settings;

            // Actualizo la razon social
            settings["RazonSocial"].Value = txtRazonSocial.Text;
            settings["DomicilioComercial"].Value = txtDomicilioComercial.Text;
            settings["DatosContacto"].Value = txtDatosContacto.Text;
            settings["CondicionIVA"].Value = txtCondicionIVA.Text;
            settings["CUIT"].Value = txtCUIT.Text;
            settings["IngresosBrutos"].Value = txtIngresosBrutos.Text;
            settings["FechaInicioActividades"].Value = txtFechaInicioActividades.Text;
            settings["RutaLogo"].Value = txtRutaLogo.Text;

            //Mostrar todos los datos o solo el logo
            if (chkSoloMostrarLogo.Checked)
            {
                // These are the same "1"/"0" values the constructor reads back and the report
                // parameter receives.
                settings["SoloMostrarLogo"].Value = "1";
            }
            else
            {
                settings["SoloMostrarLogo"].Value = "0";
            }


            // guarda las modificaciones hechas
            Config.Save(ConfigurationSaveMode.Modified);
            // ConfigurationManager caches appSettings. Without this refresh, later AppSettings
            // reads would still return the values from before the save.
            ConfigurationManager.RefreshSection(Config.AppSettings.SectionInformation.Name);

            // Reached only when saving succeeds. If writing the file throws, the report already
            // shows the new values while the file keeps the old ones and the form stays open.
            Close();
        }

        /// <summary>
        /// Copies every field into a report parameter of the same name as its appSettings key.
        /// </summary>
        private void CargarDatosPersonalizados()
        {
            // obtiene datos del formulario

            string RazonSocial = txtRazonSocial.Text;
            string DomicilioComercial = txtDomicilioComercial.Text;
            string DatosContacto = txtDatosContacto.Text;
            string CondicionIVA = txtCondicionIVA.Text;
            string CUIT = txtCUIT.Text;
            string IngresosBrutos = txtIngresosBrutos.Text;
            string FechaInicioActividades = txtFechaInicioActividades.Text;
            string RutaLogo = txtRutaLogo.Text;

            // Carga en los parametros del reporte
            AgregarParametroFactura("RazonSocial", RazonSocial);
            AgregarParametroFactura("DomicilioComercial", DomicilioComercial);
            AgregarParametroFactura("DatosContacto", DatosContacto);
            AgregarParametroFactura("CondicionIVA", CondicionIVA);
            AgregarParametroFactura("CUIT", CUIT);
            AgregarParametroFactura("IngresosBrutos", IngresosBrutos);
            AgregarParametroFactura("FechaInicioActividades", FechaInicioActividades);
            // The "File:" prefix makes the plain path a file URI that the report can load as an
            // external image. Only the report gets the prefix; the saved setting keeps the bare
            // path.
            AgregarParametroFactura("RutaLogo", "File:" + RutaLogo);

            if (chkSoloMostrarLogo.Checked)
            {
                AgregarParametroFactura("SoloMostrarLogo", "1");
            }
            else
            {
                AgregarParametroFactura("SoloMostrarLogo", "0");
            }

        }


 /// <summary>
 /// Wraps one name/value pair as a single-value parameter and applies it to the local report.
 /// </summary>
 private void AgregarParametroFactura(string NombreParametro, string Valor)
        {
            // A name the local report does not declare makes SetParameters throw
            // ArgumentException, which stops btnGuardar_Click before the config file is written.
            ReportParameter parametro = new ReportParameter();
            parametro.Name = NombreParametro;
            parametro.Values.Add(Valor);
            ReportParameter[] parameters = { parametro };
            // Each call sets only one parameter; parameters set by earlier calls keep their
            // values. The report is refreshed after every single parameter, so one save triggers
            // nine refreshes.
            Report.LocalReport.SetParameters(parameters);
            // Each redraw uses the values set so far, so until the last call the report shows a
            // mix of new and earlier issuer data.
            Report.RefreshReport();
        }

        /// <summary>
        /// Cancelling the dialog leaves the current path untouched. A chosen path lives only in the
        /// text box until Guardar saves it.
        /// </summary>
        private void pictBuscarLogo_Click(object sender, EventArgs e)
        {
            if (openFileDialog1.ShowDialog() == DialogResult.OK)
            {
                // This is the full path of the chosen file. The report later receives it with a
                // "File:" prefix, while the settings keep it bare.
                txtRutaLogo.Text = openFileDialog1.FileName;
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Each label sits 16 pixels above its box, for example label1 at y 191 over txtCUIT at
        /// 207. Tab order runs from txtRazonSocial (1) down to txtRutaLogo (8) and then btnGuardar
        /// (9). The checkbox has 19, so it is reached after the button. The form stays on top of
        /// other windows and cannot be resized.
        /// </summary>
        private void InitializeComponent()
        {
            ComponentResourceManager resources = new ComponentResourceManager(typeof(frmConfiguracion));
            label1 = new Label();
            txtCUIT = new TextBox();
            txtIngresosBrutos = new TextBox();
            label2 = new Label();
            txtFechaInicioActividades = new TextBox();
            label3 = new Label();
            btnGuardar = new Button();
            label5 = new Label();
            txtRutaLogo = new TextBox();
            pictBuscarLogo = new PictureBox();
            openFileDialog1 = new OpenFileDialog();
            txtRazonSocial = new TextBox();
            label4 = new Label();
            txtDomicilioComercial = new TextBox();
            label6 = new Label();
            txtDatosContacto = new TextBox();
            label7 = new Label();
            txtCondicionIVA = new TextBox();
            label8 = new Label();
            chkSoloMostrarLogo = new CheckBox();
            ((ISupportInitialize)pictBuscarLogo).BeginInit();
            SuspendLayout();
            // 
            // label1
            // 
            label1.AutoSize = true;
            label1.Location = new Point(78, 191);
            label1.Name = "label1";
            label1.Size = new Size(32, 13);
            label1.TabIndex = 0;
            label1.Text = "CUIT";
            // 
            // txtCUIT
            // 
            txtCUIT.Location = new Point(81, 207);
            txtCUIT.Name = "txtCUIT";
            txtCUIT.Size = new Size(278, 20);
            txtCUIT.TabIndex = 5;
            // 
            // txtIngresosBrutos
            // 
            txtIngresosBrutos.Location = new Point(81, 253);
            txtIngresosBrutos.Name = "txtIngresosBrutos";
            txtIngresosBrutos.Size = new Size(278, 20);
            txtIngresosBrutos.TabIndex = 6;
            // 
            // label2
            // 
            label2.AutoSize = true;
            label2.Location = new Point(78, 237);
            label2.Name = "label2";
            label2.Size = new Size(80, 13);
            label2.TabIndex = 2;
            label2.Text = "Ingresos Brutos";
            // 
            // txtFechaInicioActividades
            // 
            txtFechaInicioActividades.Location = new Point(81, 304);
            txtFechaInicioActividades.Name = "txtFechaInicioActividades";
            txtFechaInicioActividades.Size = new Size(278, 20);
            txtFechaInicioActividades.TabIndex = 7;
            // 
            // label3
            // 
            label3.AutoSize = true;
            label3.Location = new Point(78, 288);
            label3.Name = "label3";
            label3.Size = new Size(138, 13);
            label3.TabIndex = 4;
            label3.Text = "Fecha Inicio de Actividades";
            // 
            // btnGuardar
            // 
            btnGuardar.Location = new Point(185, 426);
            btnGuardar.Name = "btnGuardar";
            btnGuardar.Size = new Size(75, 23);
            btnGuardar.TabIndex = 9;
            btnGuardar.Text = "Guardar";
            btnGuardar.UseVisualStyleBackColor = true;
            btnGuardar.Click += new EventHandler(btnGuardar_Click);
            // 
            // label5
            // 
            label5.AutoSize = true;
            label5.Location = new Point(78, 334);
            label5.Name = "label5";
            label5.Size = new Size(31, 13);
            label5.TabIndex = 9;
            label5.Text = "Logo";
            // 
            // txtRutaLogo
            // 
            txtRutaLogo.Location = new Point(81, 350);
            txtRutaLogo.Name = "txtRutaLogo";
            txtRutaLogo.Size = new Size(235, 20);
            txtRutaLogo.TabIndex = 8;
            // 
            // pictBuscarLogo
            // 
            pictBuscarLogo.Cursor = Cursors.Hand;
            pictBuscarLogo.Image = (Image)resources.GetObject("pictBuscarLogo.Image");
            pictBuscarLogo.Location = new Point(322, 343);
            pictBuscarLogo.Name = "pictBuscarLogo";
            pictBuscarLogo.Size = new Size(37, 33);
            pictBuscarLogo.SizeMode = PictureBoxSizeMode.StretchImage;
            pictBuscarLogo.TabIndex = 11;
            pictBuscarLogo.TabStop = false;
            pictBuscarLogo.Click += new EventHandler(pictBuscarLogo_Click);
            // 
            // openFileDialog1
            // 
            openFileDialog1.FileName = "openFileDialog1";
            // 
            // txtRazonSocial
            // 
            txtRazonSocial.Location = new Point(81, 25);
            txtRazonSocial.Name = "txtRazonSocial";
            txtRazonSocial.Size = new Size(278, 20);
            txtRazonSocial.TabIndex = 1;
            // 
            // label4
            // 
            label4.AutoSize = true;
            label4.Location = new Point(78, 9);
            label4.Name = "label4";
            label4.Size = new Size(70, 13);
            label4.TabIndex = 12;
            label4.Text = "Razon Social";
            // 
            // txtDomicilioComercial
            // 
            txtDomicilioComercial.Location = new Point(81, 68);
            txtDomicilioComercial.Name = "txtDomicilioComercial";
            txtDomicilioComercial.Size = new Size(278, 20);
            txtDomicilioComercial.TabIndex = 2;
            // 
            // label6
            // 
            label6.AutoSize = true;
            label6.Location = new Point(78, 52);
            label6.Name = "label6";
            label6.Size = new Size(98, 13);
            label6.TabIndex = 14;
            label6.Text = "Domicilio Comercial";
            // 
            // txtDatosContacto
            // 
            txtDatosContacto.Location = new Point(81, 114);
            txtDatosContacto.Name = "txtDatosContacto";
            txtDatosContacto.Size = new Size(278, 20);
            txtDatosContacto.TabIndex = 3;
            // 
            // label7
            // 
            label7.AutoSize = true;
            label7.Location = new Point(78, 98);
            label7.Name = "label7";
            label7.Size = new Size(96, 13);
            label7.TabIndex = 16;
            label7.Text = "Datos de Contacto";
            // 
            // txtCondicionIVA
            // 
            txtCondicionIVA.Location = new Point(81, 161);
            txtCondicionIVA.Name = "txtCondicionIVA";
            txtCondicionIVA.Size = new Size(278, 20);
            txtCondicionIVA.TabIndex = 4;
            // 
            // label8
            // 
            label8.AutoSize = true;
            label8.Location = new Point(78, 145);
            label8.Name = "label8";
            label8.Size = new Size(115, 13);
            label8.TabIndex = 18;
            label8.Text = "Condicion frente al IVA";
            // 
            // chkSoloMostrarLogo
            // 
            chkSoloMostrarLogo.AutoSize = true;
            chkSoloMostrarLogo.Location = new Point(81, 388);
            chkSoloMostrarLogo.Name = "chkSoloMostrarLogo";
            chkSoloMostrarLogo.Size = new Size(107, 17);
            chkSoloMostrarLogo.TabIndex = 19;
            chkSoloMostrarLogo.Text = "Solo mostrar logo";
            chkSoloMostrarLogo.UseVisualStyleBackColor = true;
            // 
            // frmConfiguracion
            // 
            AutoScaleDimensions = new SizeF(6F, 13F);
            AutoScaleMode = AutoScaleMode.Font;
            BackColor = Color.White;
            ClientSize = new Size(426, 459);
            Controls.Add(chkSoloMostrarLogo);
            Controls.Add(txtCondicionIVA);
            Controls.Add(label8);
            Controls.Add(txtDatosContacto);
            Controls.Add(label7);
            Controls.Add(txtDomicilioComercial);
            Controls.Add(label6);
            Controls.Add(txtRazonSocial);
            Controls.Add(label4);
            Controls.Add(pictBuscarLogo);
            Controls.Add(txtRutaLogo);
            Controls.Add(label5);
            Controls.Add(btnGuardar);
            Controls.Add(txtFechaInicioActividades);
            Controls.Add(label3);
            Controls.Add(txtIngresosBrutos);
            Controls.Add(label2);
            Controls.Add(txtCUIT);
            Controls.Add(label1);
            FormBorderStyle = FormBorderStyle.FixedToolWindow;
            Name = "frmConfiguracion";
            StartPosition = FormStartPosition.CenterScreen;
            Text = "Configuracion";
            TopMost = true;
            ((ISupportInitialize)pictBuscarLogo).EndInit();
            ResumeLayout(false);
            PerformLayout();
        }

    }
}
