namespace FacturaElectronicaCaltalin
{
    partial class frmConfiguracionValores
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
            this.chkAnticipos = new System.Windows.Forms.CheckBox();
            this.btnGuardar = new System.Windows.Forms.Button();
            this.chkMostrarNoGravados = new System.Windows.Forms.CheckBox();
            this.chkMostrarGravados = new System.Windows.Forms.CheckBox();
            this.chkMostrarGravamenes = new System.Windows.Forms.CheckBox();
            this.chkMostrarExentos = new System.Windows.Forms.CheckBox();
            this.chkMostrarSaldoRecibo = new System.Windows.Forms.CheckBox();
            this.pictureBox1 = new System.Windows.Forms.PictureBox();
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).BeginInit();
            this.SuspendLayout();
            // 
            // chkAnticipos
            // 
            this.chkAnticipos.AutoSize = true;
            this.chkAnticipos.Checked = true;
            this.chkAnticipos.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkAnticipos.Location = new System.Drawing.Point(21, 34);
            this.chkAnticipos.Name = "chkAnticipos";
            this.chkAnticipos.Size = new System.Drawing.Size(107, 17);
            this.chkAnticipos.TabIndex = 0;
            this.chkAnticipos.Text = "Mostrar Anticipos";
            this.chkAnticipos.UseVisualStyleBackColor = true;
            // 
            // btnGuardar
            // 
            this.btnGuardar.Location = new System.Drawing.Point(48, 226);
            this.btnGuardar.Name = "btnGuardar";
            this.btnGuardar.Size = new System.Drawing.Size(97, 43);
            this.btnGuardar.TabIndex = 1;
            this.btnGuardar.Text = "Guardar";
            this.btnGuardar.UseVisualStyleBackColor = true;
            this.btnGuardar.Click += new System.EventHandler(this.btnGuardar_Click);
            // 
            // chkMostrarNoGravados
            // 
            this.chkMostrarNoGravados.AutoSize = true;
            this.chkMostrarNoGravados.Checked = true;
            this.chkMostrarNoGravados.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkMostrarNoGravados.Location = new System.Drawing.Point(21, 98);
            this.chkMostrarNoGravados.Name = "chkMostrarNoGravados";
            this.chkMostrarNoGravados.Size = new System.Drawing.Size(127, 17);
            this.chkMostrarNoGravados.TabIndex = 2;
            this.chkMostrarNoGravados.Text = "Mostrar No Gravados";
            this.chkMostrarNoGravados.UseVisualStyleBackColor = true;
            // 
            // chkMostrarGravados
            // 
            this.chkMostrarGravados.AutoSize = true;
            this.chkMostrarGravados.Checked = true;
            this.chkMostrarGravados.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkMostrarGravados.Location = new System.Drawing.Point(21, 133);
            this.chkMostrarGravados.Name = "chkMostrarGravados";
            this.chkMostrarGravados.Size = new System.Drawing.Size(110, 17);
            this.chkMostrarGravados.TabIndex = 3;
            this.chkMostrarGravados.Text = "Mostrar Gravados";
            this.chkMostrarGravados.UseVisualStyleBackColor = true;
            // 
            // chkMostrarGravamenes
            // 
            this.chkMostrarGravamenes.AutoSize = true;
            this.chkMostrarGravamenes.Checked = true;
            this.chkMostrarGravamenes.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkMostrarGravamenes.Location = new System.Drawing.Point(21, 67);
            this.chkMostrarGravamenes.Name = "chkMostrarGravamenes";
            this.chkMostrarGravamenes.Size = new System.Drawing.Size(124, 17);
            this.chkMostrarGravamenes.TabIndex = 4;
            this.chkMostrarGravamenes.Text = "Mostrar Gravamenes";
            this.chkMostrarGravamenes.UseVisualStyleBackColor = true;
            // 
            // chkMostrarExentos
            // 
            this.chkMostrarExentos.AutoSize = true;
            this.chkMostrarExentos.Location = new System.Drawing.Point(21, 167);
            this.chkMostrarExentos.Name = "chkMostrarExentos";
            this.chkMostrarExentos.Size = new System.Drawing.Size(102, 17);
            this.chkMostrarExentos.TabIndex = 5;
            this.chkMostrarExentos.Text = "Mostrar Exentos";
            this.chkMostrarExentos.UseVisualStyleBackColor = true;
            // 
            // chkMostrarSaldoRecibo
            // 
            this.chkMostrarSaldoRecibo.AutoSize = true;
            this.chkMostrarSaldoRecibo.Location = new System.Drawing.Point(201, 34);
            this.chkMostrarSaldoRecibo.Name = "chkMostrarSaldoRecibo";
            this.chkMostrarSaldoRecibo.Size = new System.Drawing.Size(134, 17);
            this.chkMostrarSaldoRecibo.TabIndex = 6;
            this.chkMostrarSaldoRecibo.Text = "Utilizar saldo del recibo";
            this.chkMostrarSaldoRecibo.UseVisualStyleBackColor = true;
            this.chkMostrarSaldoRecibo.CheckedChanged += new System.EventHandler(this.chkMostrarSaldoRecibo_CheckedChanged);
            // 
            // pictureBox1
            // 
            this.pictureBox1.Image = global::FacturaElectronicaCaltalin.Properties.Resources.Toolbox_Red_icon_icons_com_55217;
            this.pictureBox1.Location = new System.Drawing.Point(222, 173);
            this.pictureBox1.Name = "pictureBox1";
            this.pictureBox1.Size = new System.Drawing.Size(128, 116);
            this.pictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage;
            this.pictureBox1.TabIndex = 40;
            this.pictureBox1.TabStop = false;
            // 
            // frmConfiguracionValores
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.White;
            this.ClientSize = new System.Drawing.Size(362, 301);
            this.Controls.Add(this.pictureBox1);
            this.Controls.Add(this.chkMostrarSaldoRecibo);
            this.Controls.Add(this.chkMostrarExentos);
            this.Controls.Add(this.chkMostrarGravamenes);
            this.Controls.Add(this.chkMostrarGravados);
            this.Controls.Add(this.chkMostrarNoGravados);
            this.Controls.Add(this.btnGuardar);
            this.Controls.Add(this.chkAnticipos);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow;
            this.KeyPreview = true;
            this.Name = "frmConfiguracionValores";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Configuracion Valores";
            this.TopMost = true;
            this.Load += new System.EventHandler(this.frmConfiguracionValores_Load);
            this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.frmConfiguracionValores_KeyDown);
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        private System.Windows.Forms.CheckBox chkAnticipos;
        private System.Windows.Forms.Button btnGuardar;
        private System.Windows.Forms.CheckBox chkMostrarNoGravados;
        private System.Windows.Forms.CheckBox chkMostrarGravados;
        private System.Windows.Forms.CheckBox chkMostrarGravamenes;
        private System.Windows.Forms.CheckBox chkMostrarExentos;
        private System.Windows.Forms.CheckBox chkMostrarSaldoRecibo;
        private System.Windows.Forms.PictureBox pictureBox1;
    }
}
