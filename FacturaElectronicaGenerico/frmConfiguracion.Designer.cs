namespace FacturaElectronicaGenerico
{
    partial class frmConfiguracion
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmConfiguracion));
            this.label1 = new System.Windows.Forms.Label();
            this.txtCUIT = new System.Windows.Forms.TextBox();
            this.txtIngresosBrutos = new System.Windows.Forms.TextBox();
            this.label2 = new System.Windows.Forms.Label();
            this.txtFechaInicioActividades = new System.Windows.Forms.TextBox();
            this.label3 = new System.Windows.Forms.Label();
            this.btnGuardar = new System.Windows.Forms.Button();
            this.label5 = new System.Windows.Forms.Label();
            this.txtRutaLogo = new System.Windows.Forms.TextBox();
            this.pictBuscarLogo = new System.Windows.Forms.PictureBox();
            this.openFileDialog1 = new System.Windows.Forms.OpenFileDialog();
            this.txtRazonSocial = new System.Windows.Forms.TextBox();
            this.label4 = new System.Windows.Forms.Label();
            this.txtDomicilioComercial = new System.Windows.Forms.TextBox();
            this.label6 = new System.Windows.Forms.Label();
            this.txtDatosContacto = new System.Windows.Forms.TextBox();
            this.label7 = new System.Windows.Forms.Label();
            this.txtCondicionIVA = new System.Windows.Forms.TextBox();
            this.label8 = new System.Windows.Forms.Label();
            this.chkMostrarAnticipos = new System.Windows.Forms.CheckBox();
            this.rdioDescripcionFinal = new System.Windows.Forms.RadioButton();
            this.rdioDescripcionDespuesDatos = new System.Windows.Forms.RadioButton();
            this.chkMargenes = new System.Windows.Forms.CheckBox();
            ((System.ComponentModel.ISupportInitialize)(this.pictBuscarLogo)).BeginInit();
            this.SuspendLayout();
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(78, 191);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(32, 13);
            this.label1.TabIndex = 0;
            this.label1.Text = "CUIT";
            // 
            // txtCUIT
            // 
            this.txtCUIT.Location = new System.Drawing.Point(81, 207);
            this.txtCUIT.Name = "txtCUIT";
            this.txtCUIT.Size = new System.Drawing.Size(278, 20);
            this.txtCUIT.TabIndex = 5;
            // 
            // txtIngresosBrutos
            // 
            this.txtIngresosBrutos.Location = new System.Drawing.Point(81, 253);
            this.txtIngresosBrutos.Name = "txtIngresosBrutos";
            this.txtIngresosBrutos.Size = new System.Drawing.Size(278, 20);
            this.txtIngresosBrutos.TabIndex = 6;
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Location = new System.Drawing.Point(78, 237);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(80, 13);
            this.label2.TabIndex = 2;
            this.label2.Text = "Ingresos Brutos";
            // 
            // txtFechaInicioActividades
            // 
            this.txtFechaInicioActividades.Location = new System.Drawing.Point(81, 304);
            this.txtFechaInicioActividades.Name = "txtFechaInicioActividades";
            this.txtFechaInicioActividades.Size = new System.Drawing.Size(278, 20);
            this.txtFechaInicioActividades.TabIndex = 7;
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Location = new System.Drawing.Point(78, 288);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(138, 13);
            this.label3.TabIndex = 4;
            this.label3.Text = "Fecha Inicio de Actividades";
            // 
            // btnGuardar
            // 
            this.btnGuardar.Location = new System.Drawing.Point(179, 524);
            this.btnGuardar.Name = "btnGuardar";
            this.btnGuardar.Size = new System.Drawing.Size(75, 23);
            this.btnGuardar.TabIndex = 12;
            this.btnGuardar.Text = "Guardar";
            this.btnGuardar.UseVisualStyleBackColor = true;
            this.btnGuardar.Click += new System.EventHandler(this.btnGuardar_Click);
            // 
            // label5
            // 
            this.label5.AutoSize = true;
            this.label5.Location = new System.Drawing.Point(78, 334);
            this.label5.Name = "label5";
            this.label5.Size = new System.Drawing.Size(31, 13);
            this.label5.TabIndex = 9;
            this.label5.Text = "Logo";
            // 
            // txtRutaLogo
            // 
            this.txtRutaLogo.Location = new System.Drawing.Point(81, 350);
            this.txtRutaLogo.Name = "txtRutaLogo";
            this.txtRutaLogo.Size = new System.Drawing.Size(235, 20);
            this.txtRutaLogo.TabIndex = 8;
            // 
            // pictBuscarLogo
            // 
            this.pictBuscarLogo.Cursor = System.Windows.Forms.Cursors.Hand;
            this.pictBuscarLogo.Image = ((System.Drawing.Image)(resources.GetObject("pictBuscarLogo.Image")));
            this.pictBuscarLogo.Location = new System.Drawing.Point(322, 343);
            this.pictBuscarLogo.Name = "pictBuscarLogo";
            this.pictBuscarLogo.Size = new System.Drawing.Size(37, 33);
            this.pictBuscarLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage;
            this.pictBuscarLogo.TabIndex = 11;
            this.pictBuscarLogo.TabStop = false;
            this.pictBuscarLogo.Click += new System.EventHandler(this.pictBuscarLogo_Click);
            // 
            // openFileDialog1
            // 
            this.openFileDialog1.FileName = "openFileDialog1";
            // 
            // txtRazonSocial
            // 
            this.txtRazonSocial.Location = new System.Drawing.Point(81, 25);
            this.txtRazonSocial.Name = "txtRazonSocial";
            this.txtRazonSocial.Size = new System.Drawing.Size(278, 20);
            this.txtRazonSocial.TabIndex = 1;
            // 
            // label4
            // 
            this.label4.AutoSize = true;
            this.label4.Location = new System.Drawing.Point(78, 9);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(70, 13);
            this.label4.TabIndex = 12;
            this.label4.Text = "Razon Social";
            // 
            // txtDomicilioComercial
            // 
            this.txtDomicilioComercial.Location = new System.Drawing.Point(81, 68);
            this.txtDomicilioComercial.Name = "txtDomicilioComercial";
            this.txtDomicilioComercial.Size = new System.Drawing.Size(278, 20);
            this.txtDomicilioComercial.TabIndex = 2;
            // 
            // label6
            // 
            this.label6.AutoSize = true;
            this.label6.Location = new System.Drawing.Point(78, 52);
            this.label6.Name = "label6";
            this.label6.Size = new System.Drawing.Size(98, 13);
            this.label6.TabIndex = 14;
            this.label6.Text = "Domicilio Comercial";
            // 
            // txtDatosContacto
            // 
            this.txtDatosContacto.Location = new System.Drawing.Point(81, 114);
            this.txtDatosContacto.Name = "txtDatosContacto";
            this.txtDatosContacto.Size = new System.Drawing.Size(278, 20);
            this.txtDatosContacto.TabIndex = 3;
            // 
            // label7
            // 
            this.label7.AutoSize = true;
            this.label7.Location = new System.Drawing.Point(78, 98);
            this.label7.Name = "label7";
            this.label7.Size = new System.Drawing.Size(96, 13);
            this.label7.TabIndex = 16;
            this.label7.Text = "Datos de Contacto";
            // 
            // txtCondicionIVA
            // 
            this.txtCondicionIVA.Location = new System.Drawing.Point(81, 161);
            this.txtCondicionIVA.Name = "txtCondicionIVA";
            this.txtCondicionIVA.Size = new System.Drawing.Size(278, 20);
            this.txtCondicionIVA.TabIndex = 4;
            // 
            // label8
            // 
            this.label8.AutoSize = true;
            this.label8.Location = new System.Drawing.Point(78, 145);
            this.label8.Name = "label8";
            this.label8.Size = new System.Drawing.Size(115, 13);
            this.label8.TabIndex = 18;
            this.label8.Text = "Condicion frente al IVA";
            // 
            // chkMostrarAnticipos
            // 
            this.chkMostrarAnticipos.AutoSize = true;
            this.chkMostrarAnticipos.Checked = true;
            this.chkMostrarAnticipos.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkMostrarAnticipos.Location = new System.Drawing.Point(81, 392);
            this.chkMostrarAnticipos.Name = "chkMostrarAnticipos";
            this.chkMostrarAnticipos.Size = new System.Drawing.Size(107, 17);
            this.chkMostrarAnticipos.TabIndex = 9;
            this.chkMostrarAnticipos.Text = "Mostrar Anticipos";
            this.chkMostrarAnticipos.UseVisualStyleBackColor = true;
            // 
            // rdioDescripcionFinal
            // 
            this.rdioDescripcionFinal.AutoSize = true;
            this.rdioDescripcionFinal.Checked = true;
            this.rdioDescripcionFinal.Location = new System.Drawing.Point(82, 457);
            this.rdioDescripcionFinal.Name = "rdioDescripcionFinal";
            this.rdioDescripcionFinal.Size = new System.Drawing.Size(115, 17);
            this.rdioDescripcionFinal.TabIndex = 10;
            this.rdioDescripcionFinal.TabStop = true;
            this.rdioDescripcionFinal.Text = "Descripcion Al final";
            this.rdioDescripcionFinal.UseVisualStyleBackColor = true;
            // 
            // rdioDescripcionDespuesDatos
            // 
            this.rdioDescripcionDespuesDatos.AutoSize = true;
            this.rdioDescripcionDespuesDatos.Location = new System.Drawing.Point(82, 479);
            this.rdioDescripcionDespuesDatos.Name = "rdioDescripcionDespuesDatos";
            this.rdioDescripcionDespuesDatos.Size = new System.Drawing.Size(219, 17);
            this.rdioDescripcionDespuesDatos.TabIndex = 11;
            this.rdioDescripcionDespuesDatos.Text = "Descripcion despues de datos de factura";
            this.rdioDescripcionDespuesDatos.UseVisualStyleBackColor = true;
            // 
            // chkMargenes
            // 
            this.chkMargenes.AutoSize = true;
            this.chkMargenes.Checked = true;
            this.chkMargenes.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkMargenes.Location = new System.Drawing.Point(81, 422);
            this.chkMargenes.Name = "chkMargenes";
            this.chkMargenes.Size = new System.Drawing.Size(113, 17);
            this.chkMargenes.TabIndex = 19;
            this.chkMargenes.Text = "Agregar Margenes";
            this.chkMargenes.UseVisualStyleBackColor = true;
            // 
            // frmConfiguracion
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.White;
            this.ClientSize = new System.Drawing.Size(426, 559);
            this.Controls.Add(this.chkMargenes);
            this.Controls.Add(this.rdioDescripcionDespuesDatos);
            this.Controls.Add(this.rdioDescripcionFinal);
            this.Controls.Add(this.chkMostrarAnticipos);
            this.Controls.Add(this.txtCondicionIVA);
            this.Controls.Add(this.label8);
            this.Controls.Add(this.txtDatosContacto);
            this.Controls.Add(this.label7);
            this.Controls.Add(this.txtDomicilioComercial);
            this.Controls.Add(this.label6);
            this.Controls.Add(this.txtRazonSocial);
            this.Controls.Add(this.label4);
            this.Controls.Add(this.pictBuscarLogo);
            this.Controls.Add(this.txtRutaLogo);
            this.Controls.Add(this.label5);
            this.Controls.Add(this.btnGuardar);
            this.Controls.Add(this.txtFechaInicioActividades);
            this.Controls.Add(this.label3);
            this.Controls.Add(this.txtIngresosBrutos);
            this.Controls.Add(this.label2);
            this.Controls.Add(this.txtCUIT);
            this.Controls.Add(this.label1);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow;
            this.Name = "frmConfiguracion";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Configuracion";
            this.TopMost = true;
            ((System.ComponentModel.ISupportInitialize)(this.pictBuscarLogo)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.TextBox txtCUIT;
        private System.Windows.Forms.TextBox txtIngresosBrutos;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.TextBox txtFechaInicioActividades;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.Button btnGuardar;
        private System.Windows.Forms.Label label5;
        private System.Windows.Forms.TextBox txtRutaLogo;
        private System.Windows.Forms.PictureBox pictBuscarLogo;
        private System.Windows.Forms.OpenFileDialog openFileDialog1;
        private System.Windows.Forms.TextBox txtRazonSocial;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.TextBox txtDomicilioComercial;
        private System.Windows.Forms.Label label6;
        private System.Windows.Forms.TextBox txtDatosContacto;
        private System.Windows.Forms.Label label7;
        private System.Windows.Forms.TextBox txtCondicionIVA;
        private System.Windows.Forms.Label label8;
        private System.Windows.Forms.CheckBox chkMostrarAnticipos;
        private System.Windows.Forms.RadioButton rdioDescripcionFinal;
        private System.Windows.Forms.RadioButton rdioDescripcionDespuesDatos;
        private System.Windows.Forms.CheckBox chkMargenes;
    }
}
