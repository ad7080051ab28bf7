namespace FacturaElectronicaCaltalin
{
    partial class frmConfiguracionTotales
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
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.btnGuardar = new System.Windows.Forms.Button();
            this.pictureBox1 = new System.Windows.Forms.PictureBox();
            this.chkSumarGastosExentos = new System.Windows.Forms.CheckBox();
            this.chkSumarGravamenesSoloDetalle = new System.Windows.Forms.CheckBox();
            this.chkSumarGravamenesCalculoAnticipos = new System.Windows.Forms.CheckBox();
            this.chkGravados = new System.Windows.Forms.CheckBox();
            this.chkNoGravados = new System.Windows.Forms.CheckBox();
            this.chkSumarGravamenesAImporteTotal = new System.Windows.Forms.CheckBox();
            this.groupBox1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).BeginInit();
            this.SuspendLayout();
            // 
            // groupBox1
            // 
            this.groupBox1.Controls.Add(this.chkSumarGravamenesAImporteTotal);
            this.groupBox1.Controls.Add(this.btnGuardar);
            this.groupBox1.Controls.Add(this.pictureBox1);
            this.groupBox1.Controls.Add(this.chkSumarGastosExentos);
            this.groupBox1.Controls.Add(this.chkSumarGravamenesSoloDetalle);
            this.groupBox1.Controls.Add(this.chkSumarGravamenesCalculoAnticipos);
            this.groupBox1.Controls.Add(this.chkGravados);
            this.groupBox1.Controls.Add(this.chkNoGravados);
            this.groupBox1.Location = new System.Drawing.Point(12, 13);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(342, 309);
            this.groupBox1.TabIndex = 0;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "Sumar al Total";
            // 
            // btnGuardar
            // 
            this.btnGuardar.Location = new System.Drawing.Point(48, 216);
            this.btnGuardar.Name = "btnGuardar";
            this.btnGuardar.Size = new System.Drawing.Size(92, 38);
            this.btnGuardar.TabIndex = 1;
            this.btnGuardar.Text = "Guardar";
            this.btnGuardar.UseVisualStyleBackColor = true;
            this.btnGuardar.Click += new System.EventHandler(this.btnGuardar_Click);
            // 
            // pictureBox1
            // 
            this.pictureBox1.Image = global::FacturaElectronicaCaltalin.Properties.Resources.Toolbox_Red_icon_icons_com_55217;
            this.pictureBox1.Location = new System.Drawing.Point(208, 177);
            this.pictureBox1.Name = "pictureBox1";
            this.pictureBox1.Size = new System.Drawing.Size(128, 116);
            this.pictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage;
            this.pictureBox1.TabIndex = 41;
            this.pictureBox1.TabStop = false;
            // 
            // chkSumarGastosExentos
            // 
            this.chkSumarGastosExentos.AutoSize = true;
            this.chkSumarGastosExentos.Location = new System.Drawing.Point(7, 136);
            this.chkSumarGastosExentos.Name = "chkSumarGastosExentos";
            this.chkSumarGastosExentos.Size = new System.Drawing.Size(133, 17);
            this.chkSumarGastosExentos.TabIndex = 6;
            this.chkSumarGastosExentos.Text = "Sumar Gastos Exentos";
            this.chkSumarGastosExentos.UseVisualStyleBackColor = true;
            this.chkSumarGastosExentos.CheckedChanged += new System.EventHandler(this.chkSumarGastosExentos_CheckedChanged);
            // 
            // chkSumarGravamenesSoloDetalle
            // 
            this.chkSumarGravamenesSoloDetalle.AutoSize = true;
            this.chkSumarGravamenesSoloDetalle.Location = new System.Drawing.Point(6, 112);
            this.chkSumarGravamenesSoloDetalle.Name = "chkSumarGravamenesSoloDetalle";
            this.chkSumarGravamenesSoloDetalle.Size = new System.Drawing.Size(192, 17);
            this.chkSumarGravamenesSoloDetalle.TabIndex = 5;
            this.chkSumarGravamenesSoloDetalle.Text = "Sumar Gravamenes solo en Detalle";
            this.chkSumarGravamenesSoloDetalle.UseVisualStyleBackColor = true;
            this.chkSumarGravamenesSoloDetalle.CheckedChanged += new System.EventHandler(this.chkSumarGravamenesSoloDetalle_CheckedChanged);
            // 
            // chkSumarGravamenesCalculoAnticipos
            // 
            this.chkSumarGravamenesCalculoAnticipos.AutoSize = true;
            this.chkSumarGravamenesCalculoAnticipos.Location = new System.Drawing.Point(6, 84);
            this.chkSumarGravamenesCalculoAnticipos.Name = "chkSumarGravamenesCalculoAnticipos";
            this.chkSumarGravamenesCalculoAnticipos.Size = new System.Drawing.Size(232, 17);
            this.chkSumarGravamenesCalculoAnticipos.TabIndex = 4;
            this.chkSumarGravamenesCalculoAnticipos.Text = "Sumar Gravamenes en calculo de Anticipos";
            this.chkSumarGravamenesCalculoAnticipos.UseVisualStyleBackColor = true;
            // 
            // chkGravados
            // 
            this.chkGravados.AutoSize = true;
            this.chkGravados.Enabled = false;
            this.chkGravados.Location = new System.Drawing.Point(6, 56);
            this.chkGravados.Name = "chkGravados";
            this.chkGravados.Size = new System.Drawing.Size(72, 17);
            this.chkGravados.TabIndex = 3;
            this.chkGravados.Text = "Gravados";
            this.chkGravados.UseVisualStyleBackColor = true;
            this.chkGravados.CheckedChanged += new System.EventHandler(this.chkGravados_CheckedChanged);
            // 
            // chkNoGravados
            // 
            this.chkNoGravados.AutoSize = true;
            this.chkNoGravados.Location = new System.Drawing.Point(6, 33);
            this.chkNoGravados.Name = "chkNoGravados";
            this.chkNoGravados.Size = new System.Drawing.Size(89, 17);
            this.chkNoGravados.TabIndex = 2;
            this.chkNoGravados.Text = "No Gravados";
            this.chkNoGravados.UseVisualStyleBackColor = true;
            // 
            // chkSumarGravamenesAImporteTotal
            // 
            this.chkSumarGravamenesAImporteTotal.AutoSize = true;
            this.chkSumarGravamenesAImporteTotal.Location = new System.Drawing.Point(7, 159);
            this.chkSumarGravamenesAImporteTotal.Name = "chkSumarGravamenesAImporteTotal";
            this.chkSumarGravamenesAImporteTotal.Size = new System.Drawing.Size(190, 17);
            this.chkSumarGravamenesAImporteTotal.TabIndex = 42;
            this.chkSumarGravamenesAImporteTotal.Text = "Sumar Gravamenes a ImporteTotal";
            this.chkSumarGravamenesAImporteTotal.UseVisualStyleBackColor = true;
            // 
            // frmConfiguracionTotales
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.White;
            this.ClientSize = new System.Drawing.Size(367, 335);
            this.Controls.Add(this.groupBox1);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow;
            this.KeyPreview = true;
            this.Name = "frmConfiguracionTotales";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Configuración Totales";
            this.TopMost = true;
            this.Load += new System.EventHandler(this.frmConfiguracionTotales_Load);
            this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.frmConfiguracionTotales_KeyDown);
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).EndInit();
            this.ResumeLayout(false);

        }

        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.CheckBox chkGravados;
        private System.Windows.Forms.CheckBox chkNoGravados;
        private System.Windows.Forms.Button btnGuardar;
        private System.Windows.Forms.CheckBox chkSumarGravamenesCalculoAnticipos;
        private System.Windows.Forms.CheckBox chkSumarGravamenesSoloDetalle;
        private System.Windows.Forms.CheckBox chkSumarGastosExentos;
        private System.Windows.Forms.PictureBox pictureBox1;
        private System.Windows.Forms.CheckBox chkSumarGravamenesAImporteTotal;
    }
}
