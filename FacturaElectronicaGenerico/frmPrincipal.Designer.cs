namespace FacturaElectronicaGenerico
{
    partial class frmPrincipal
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose( bool disposing )
        {
            if ( disposing && ( components != null ) )
            {
                components.Dispose();
            }
            base.Dispose( disposing );
        }

        #region Windows Form Designer generated code

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager( typeof( frmPrincipal ) );
            this.reportViewerFactura = new Microsoft.Reporting.WinForms.ReportViewer();
            this.pictImprimir = new System.Windows.Forms.PictureBox();
            this.btnConfiguracion = new System.Windows.Forms.PictureBox();
            ( ( System.ComponentModel.ISupportInitialize )( this.pictImprimir ) ).BeginInit();
            ( ( System.ComponentModel.ISupportInitialize )( this.btnConfiguracion ) ).BeginInit();
            this.SuspendLayout();
            // 
            // reportViewerFactura
            // 
            this.reportViewerFactura.Anchor = ( ( System.Windows.Forms.AnchorStyles )( ( ( ( System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom ) 
            | System.Windows.Forms.AnchorStyles.Left ) 
            | System.Windows.Forms.AnchorStyles.Right ) ) );
            this.reportViewerFactura.LocalReport.ReportEmbeddedResource = "FacturaElectronicaGenerico.FacturaAFIP.rdlc";
            this.reportViewerFactura.Location = new System.Drawing.Point( -1, 66 );
            this.reportViewerFactura.Name = "reportViewerFactura";
            this.reportViewerFactura.Size = new System.Drawing.Size( 807, 482 );
            this.reportViewerFactura.TabIndex = 0;
            // 
            // pictImprimir
            // 
            this.pictImprimir.Cursor = System.Windows.Forms.Cursors.Hand;
            this.pictImprimir.Image = ( ( System.Drawing.Image )( resources.GetObject( "pictImprimir.Image" ) ) );
            this.pictImprimir.Location = new System.Drawing.Point( 12, 17 );
            this.pictImprimir.Name = "pictImprimir";
            this.pictImprimir.Size = new System.Drawing.Size( 42, 43 );
            this.pictImprimir.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage;
            this.pictImprimir.TabIndex = 1;
            this.pictImprimir.TabStop = false;
            this.pictImprimir.Click += new System.EventHandler( this.pictImprimir_Click );
            // 
            // btnConfiguracion
            // 
            this.btnConfiguracion.Anchor = ( ( System.Windows.Forms.AnchorStyles )( ( System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right ) ) );
            this.btnConfiguracion.Cursor = System.Windows.Forms.Cursors.Hand;
            this.btnConfiguracion.Image = ( ( System.Drawing.Image )( resources.GetObject( "btnConfiguracion.Image" ) ) );
            this.btnConfiguracion.Location = new System.Drawing.Point( 764, 17 );
            this.btnConfiguracion.Name = "btnConfiguracion";
            this.btnConfiguracion.Size = new System.Drawing.Size( 42, 43 );
            this.btnConfiguracion.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage;
            this.btnConfiguracion.TabIndex = 2;
            this.btnConfiguracion.TabStop = false;
            this.btnConfiguracion.Click += new System.EventHandler( this.btnConfiguracion_Click );
            // 
            // frmPrincipal
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF( 6F, 13F );
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.White;
            this.ClientSize = new System.Drawing.Size( 807, 549 );
            this.Controls.Add( this.btnConfiguracion );
            this.Controls.Add( this.pictImprimir );
            this.Controls.Add( this.reportViewerFactura );
            this.Name = "frmPrincipal";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Factura";
            this.Load += new System.EventHandler( this.frmPrincipal_Load );
            ( ( System.ComponentModel.ISupportInitialize )( this.pictImprimir ) ).EndInit();
            ( ( System.ComponentModel.ISupportInitialize )( this.btnConfiguracion ) ).EndInit();
            this.ResumeLayout( false );
        }

        #endregion

        private Microsoft.Reporting.WinForms.ReportViewer reportViewerFactura;
        private System.Windows.Forms.PictureBox pictImprimir;
        private System.Windows.Forms.PictureBox btnConfiguracion;
    }
}
