namespace FacturaElectronicaCaltalin
{
    partial class frmConfiguracionEstetica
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

        #region Windows Form Designer generated code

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
            this.ckb_MostrarNoGravadosRendiciones = new System.Windows.Forms.CheckBox();
            this.ckb_MostrarNoGravadosEnDetalle = new System.Windows.Forms.CheckBox();
            this.groupBox4 = new System.Windows.Forms.GroupBox();
            this.ckb_invertirGravados = new System.Windows.Forms.CheckBox();
            this.txt_IVAcuentaTerceros = new System.Windows.Forms.TextBox();
            this.label13 = new System.Windows.Forms.Label();
            this.cbkMostrarIvaCuentaTerceros = new System.Windows.Forms.CheckBox();
            this.ckbOrdernarGastosSegunOrdenDeCarga = new System.Windows.Forms.CheckBox();
            this.pictureBox1 = new System.Windows.Forms.PictureBox();
            this.ckbOcultarCAE = new System.Windows.Forms.CheckBox();
            this.groupBox5 = new System.Windows.Forms.GroupBox();
            this.ckb_UtilizarAdobe = new System.Windows.Forms.CheckBox();
            this.txt_formadePago = new System.Windows.Forms.TextBox();
            this.label9 = new System.Windows.Forms.Label();
            this.groupBox6 = new System.Windows.Forms.GroupBox();
            this.txtDEstinatario = new System.Windows.Forms.TextBox();
            this.ckb_NumeracionIndependienteRendicion = new System.Windows.Forms.CheckBox();
            this.txtRendicionNumero = new System.Windows.Forms.TextBox();
            this.ckb_SepararDatosGastos = new System.Windows.Forms.CheckBox();
            this.ckb_InvertirOrdenGravados = new System.Windows.Forms.CheckBox();
            this.groupBox1.SuspendLayout();
            this.groupBox2.SuspendLayout();
            this.groupBox3.SuspendLayout();
            this.groupBox4.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).BeginInit();
            this.groupBox5.SuspendLayout();
            this.groupBox6.SuspendLayout();
            this.SuspendLayout();
            // 
            // chkMargenes
            // 
            this.chkMargenes.AutoSize = true;
            this.chkMargenes.Location = new System.Drawing.Point(12, 115);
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
            this.groupBox1.Location = new System.Drawing.Point(12, 12);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(260, 95);
            this.groupBox1.TabIndex = 1;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "Descripcion Factura";
            // 
            // rdioPrincipio
            // 
            this.rdioPrincipio.AutoSize = true;
            this.rdioPrincipio.Location = new System.Drawing.Point(6, 26);
            this.rdioPrincipio.Name = "rdioPrincipio";
            this.rdioPrincipio.Size = new System.Drawing.Size(65, 17);
            this.rdioPrincipio.TabIndex = 2;
            this.rdioPrincipio.Text = "Principio";
            this.rdioPrincipio.UseVisualStyleBackColor = true;
            // 
            // rdioDespuesDatosFactura
            // 
            this.rdioDespuesDatosFactura.AutoSize = true;
            this.rdioDespuesDatosFactura.Location = new System.Drawing.Point(85, 31);
            this.rdioDespuesDatosFactura.Name = "rdioDespuesDatosFactura";
            this.rdioDespuesDatosFactura.Size = new System.Drawing.Size(167, 17);
            this.rdioDespuesDatosFactura.TabIndex = 1;
            this.rdioDespuesDatosFactura.Text = "Despues de Datos de Factura";
            this.rdioDespuesDatosFactura.UseVisualStyleBackColor = true;
            this.rdioDespuesDatosFactura.Visible = false;
            // 
            // rdioFinal
            // 
            this.rdioFinal.AutoSize = true;
            this.rdioFinal.Checked = true;
            this.rdioFinal.Location = new System.Drawing.Point(6, 43);
            this.rdioFinal.Name = "rdioFinal";
            this.rdioFinal.Size = new System.Drawing.Size(47, 17);
            this.rdioFinal.TabIndex = 0;
            this.rdioFinal.TabStop = true;
            this.rdioFinal.Text = "Final";
            this.rdioFinal.UseVisualStyleBackColor = true;
            // 
            // btnGuardar
            // 
            this.btnGuardar.Location = new System.Drawing.Point(551, 493);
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
            this.chkPuntosValores.Location = new System.Drawing.Point(12, 175);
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
            this.chkLineaPuntosDetallesValores.Location = new System.Drawing.Point(12, 207);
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
            this.chkMostrarDatosFacturaSeparados.Location = new System.Drawing.Point(12, 239);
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
            this.label3.Location = new System.Drawing.Point(284, 475);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(76, 13);
            this.label3.TabIndex = 10;
            this.label3.Text = "Tamaño Letra:";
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
            this.cmbTamañoLetraDetalle.Location = new System.Drawing.Point(362, 472);
            this.cmbTamañoLetraDetalle.Name = "cmbTamañoLetraDetalle";
            this.cmbTamañoLetraDetalle.Size = new System.Drawing.Size(63, 21);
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
            this.groupBox2.Location = new System.Drawing.Point(287, 12);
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
            this.txtTextoSubtotalNoGravadosA.Location = new System.Drawing.Point(577, 59);
            this.txtTextoSubtotalNoGravadosA.Name = "txtTextoSubtotalNoGravadosA";
            this.txtTextoSubtotalNoGravadosA.Size = new System.Drawing.Size(236, 20);
            this.txtTextoSubtotalNoGravadosA.TabIndex = 14;
            // 
            // label4
            // 
            this.label4.AutoSize = true;
            this.label4.Location = new System.Drawing.Point(577, 41);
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
            this.txtTituloGastosNoGravados.Location = new System.Drawing.Point(287, 294);
            this.txtTituloGastosNoGravados.Name = "txtTituloGastosNoGravados";
            this.txtTituloGastosNoGravados.Size = new System.Drawing.Size(236, 20);
            this.txtTituloGastosNoGravados.TabIndex = 19;
            // 
            // label6
            // 
            this.label6.AutoSize = true;
            this.label6.Location = new System.Drawing.Point(287, 278);
            this.label6.Name = "label6";
            this.label6.Size = new System.Drawing.Size(133, 13);
            this.label6.TabIndex = 18;
            this.label6.Text = "Titulo Gastos no Gravados";
            // 
            // label7
            // 
            this.label7.AutoSize = true;
            this.label7.Location = new System.Drawing.Point(284, 505);
            this.label7.Name = "label7";
            this.label7.Size = new System.Drawing.Size(71, 13);
            this.label7.TabIndex = 20;
            this.label7.Text = "Tipo de Hoja:";
            // 
            // cmbTipoHoja
            // 
            this.cmbTipoHoja.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cmbTipoHoja.FormattingEnabled = true;
            this.cmbTipoHoja.Location = new System.Drawing.Point(362, 502);
            this.cmbTipoHoja.Margin = new System.Windows.Forms.Padding(2);
            this.cmbTipoHoja.Name = "cmbTipoHoja";
            this.cmbTipoHoja.Size = new System.Drawing.Size(63, 21);
            this.cmbTipoHoja.TabIndex = 21;
            // 
            // label8
            // 
            this.label8.AutoSize = true;
            this.label8.Location = new System.Drawing.Point(284, 421);
            this.label8.Name = "label8";
            this.label8.Size = new System.Drawing.Size(342, 13);
            this.label8.TabIndex = 22;
            this.label8.Text = "Conceptos Gravados Separados (escribir codigos separados por coma)";
            // 
            // txtConceptosGravadosSeparados
            // 
            this.txtConceptosGravadosSeparados.Location = new System.Drawing.Point(287, 437);
            this.txtConceptosGravadosSeparados.Name = "txtConceptosGravadosSeparados";
            this.txtConceptosGravadosSeparados.Size = new System.Drawing.Size(158, 20);
            this.txtConceptosGravadosSeparados.TabIndex = 23;
            // 
            // txtTextoImporteNetoB
            // 
            this.txtTextoImporteNetoB.Location = new System.Drawing.Point(577, 242);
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
            this.txtTextoImporteNetoA.Location = new System.Drawing.Point(577, 199);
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
            this.txtTextoSubtotalNoGravadosB.Location = new System.Drawing.Point(577, 87);
            this.txtTextoSubtotalNoGravadosB.Name = "txtTextoSubtotalNoGravadosB";
            this.txtTextoSubtotalNoGravadosB.Size = new System.Drawing.Size(236, 20);
            this.txtTextoSubtotalNoGravadosB.TabIndex = 29;
            // 
            // label12
            // 
            this.label12.AutoSize = true;
            this.label12.Location = new System.Drawing.Point(12, 486);
            this.label12.Name = "label12";
            this.label12.Size = new System.Drawing.Size(47, 13);
            this.label12.TabIndex = 30;
            this.label12.Text = "Numero:";
            // 
            // groupBox3
            // 
            this.groupBox3.Controls.Add(this.ckb_MostrarNoGravadosRendiciones);
            this.groupBox3.Controls.Add(this.ckb_MostrarNoGravadosEnDetalle);
            this.groupBox3.Location = new System.Drawing.Point(551, 12);
            this.groupBox3.Name = "groupBox3";
            this.groupBox3.Size = new System.Drawing.Size(275, 149);
            this.groupBox3.TabIndex = 31;
            this.groupBox3.TabStop = false;
            this.groupBox3.Text = "Detalle:";
            // 
            // ckb_MostrarNoGravadosRendiciones
            // 
            this.ckb_MostrarNoGravadosRendiciones.AutoSize = true;
            this.ckb_MostrarNoGravadosRendiciones.Location = new System.Drawing.Point(29, 126);
            this.ckb_MostrarNoGravadosRendiciones.Name = "ckb_MostrarNoGravadosRendiciones";
            this.ckb_MostrarNoGravadosRendiciones.Size = new System.Drawing.Size(189, 17);
            this.ckb_MostrarNoGravadosRendiciones.TabIndex = 1;
            this.ckb_MostrarNoGravadosRendiciones.Text = "Mostrar No Gravados Rendiciones";
            this.ckb_MostrarNoGravadosRendiciones.UseVisualStyleBackColor = true;
            // 
            // ckb_MostrarNoGravadosEnDetalle
            // 
            this.ckb_MostrarNoGravadosEnDetalle.AutoSize = true;
            this.ckb_MostrarNoGravadosEnDetalle.Location = new System.Drawing.Point(29, 103);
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
            this.groupBox4.Location = new System.Drawing.Point(551, 167);
            this.groupBox4.Name = "groupBox4";
            this.groupBox4.Size = new System.Drawing.Size(275, 111);
            this.groupBox4.TabIndex = 32;
            this.groupBox4.TabStop = false;
            this.groupBox4.Text = "Detalle de Totales:";
            // 
            // ckb_invertirGravados
            // 
            this.ckb_invertirGravados.AutoSize = true;
            this.ckb_invertirGravados.Location = new System.Drawing.Point(12, 295);
            this.ckb_invertirGravados.Name = "ckb_invertirGravados";
            this.ckb_invertirGravados.Size = new System.Drawing.Size(107, 17);
            this.ckb_invertirGravados.TabIndex = 34;
            this.ckb_invertirGravados.Text = "Invertir Gravados";
            this.ckb_invertirGravados.UseVisualStyleBackColor = true;
            // 
            // txt_IVAcuentaTerceros
            // 
            this.txt_IVAcuentaTerceros.Location = new System.Drawing.Point(287, 338);
            this.txt_IVAcuentaTerceros.Name = "txt_IVAcuentaTerceros";
            this.txt_IVAcuentaTerceros.Size = new System.Drawing.Size(236, 20);
            this.txt_IVAcuentaTerceros.TabIndex = 36;
            // 
            // label13
            // 
            this.label13.AutoSize = true;
            this.label13.Location = new System.Drawing.Point(287, 322);
            this.label13.Name = "label13";
            this.label13.Size = new System.Drawing.Size(106, 13);
            this.label13.TabIndex = 35;
            this.label13.Text = "IVA Cuenta Terceros";
            // 
            // cbkMostrarIvaCuentaTerceros
            // 
            this.cbkMostrarIvaCuentaTerceros.AutoSize = true;
            this.cbkMostrarIvaCuentaTerceros.Location = new System.Drawing.Point(505, 460);
            this.cbkMostrarIvaCuentaTerceros.Name = "cbkMostrarIvaCuentaTerceros";
            this.cbkMostrarIvaCuentaTerceros.Size = new System.Drawing.Size(158, 17);
            this.cbkMostrarIvaCuentaTerceros.TabIndex = 37;
            this.cbkMostrarIvaCuentaTerceros.Text = "Motrar IVA Cuenta Terceros";
            this.cbkMostrarIvaCuentaTerceros.UseVisualStyleBackColor = true;
            // 
            // ckbOrdernarGastosSegunOrdenDeCarga
            // 
            this.ckbOrdernarGastosSegunOrdenDeCarga.AutoSize = true;
            this.ckbOrdernarGastosSegunOrdenDeCarga.Location = new System.Drawing.Point(12, 322);
            this.ckbOrdernarGastosSegunOrdenDeCarga.Name = "ckbOrdernarGastosSegunOrdenDeCarga";
            this.ckbOrdernarGastosSegunOrdenDeCarga.Size = new System.Drawing.Size(208, 17);
            this.ckbOrdernarGastosSegunOrdenDeCarga.TabIndex = 38;
            this.ckbOrdernarGastosSegunOrdenDeCarga.Text = "Ordenar  gastos segun orden de carga";
            this.ckbOrdernarGastosSegunOrdenDeCarga.UseVisualStyleBackColor = true;
            // 
            // pictureBox1
            // 
            this.pictureBox1.Image = global::FacturaElectronicaCaltalin.Properties.Resources.Toolbox_Red_icon_icons_com_55217;
            this.pictureBox1.Location = new System.Drawing.Point(681, 420);
            this.pictureBox1.Name = "pictureBox1";
            this.pictureBox1.Size = new System.Drawing.Size(128, 116);
            this.pictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage;
            this.pictureBox1.TabIndex = 39;
            this.pictureBox1.TabStop = false;
            // 
            // ckbOcultarCAE
            // 
            this.ckbOcultarCAE.AutoSize = true;
            this.ckbOcultarCAE.Location = new System.Drawing.Point(12, 414);
            this.ckbOcultarCAE.Name = "ckbOcultarCAE";
            this.ckbOcultarCAE.Size = new System.Drawing.Size(84, 17);
            this.ckbOcultarCAE.TabIndex = 40;
            this.ckbOcultarCAE.Text = "Ocultar CAE";
            this.ckbOcultarCAE.UseVisualStyleBackColor = true;
            // 
            // groupBox5
            // 
            this.groupBox5.Controls.Add(this.ckb_UtilizarAdobe);
            this.groupBox5.Location = new System.Drawing.Point(551, 279);
            this.groupBox5.Name = "groupBox5";
            this.groupBox5.Size = new System.Drawing.Size(275, 65);
            this.groupBox5.TabIndex = 41;
            this.groupBox5.TabStop = false;
            this.groupBox5.Text = "Impresion";
            // 
            // ckb_UtilizarAdobe
            // 
            this.ckb_UtilizarAdobe.AutoSize = true;
            this.ckb_UtilizarAdobe.Location = new System.Drawing.Point(29, 28);
            this.ckb_UtilizarAdobe.Name = "ckb_UtilizarAdobe";
            this.ckb_UtilizarAdobe.Size = new System.Drawing.Size(190, 17);
            this.ckb_UtilizarAdobe.TabIndex = 0;
            this.ckb_UtilizarAdobe.Text = "Utilizar Adobe Reader para imprimir";
            this.ckb_UtilizarAdobe.UseVisualStyleBackColor = true;
            // 
            // txt_formadePago
            // 
            this.txt_formadePago.Location = new System.Drawing.Point(287, 388);
            this.txt_formadePago.Name = "txt_formadePago";
            this.txt_formadePago.Size = new System.Drawing.Size(236, 20);
            this.txt_formadePago.TabIndex = 43;
            // 
            // label9
            // 
            this.label9.AutoSize = true;
            this.label9.Location = new System.Drawing.Point(287, 372);
            this.label9.Name = "label9";
            this.label9.Size = new System.Drawing.Size(78, 13);
            this.label9.TabIndex = 42;
            this.label9.Text = "Forma de pago";
            // 
            // groupBox6
            // 
            this.groupBox6.Controls.Add(this.txtDEstinatario);
            this.groupBox6.Location = new System.Drawing.Point(551, 349);
            this.groupBox6.Name = "groupBox6";
            this.groupBox6.Size = new System.Drawing.Size(275, 65);
            this.groupBox6.TabIndex = 44;
            this.groupBox6.TabStop = false;
            this.groupBox6.Text = "Correo destinatario emails";
            // 
            // txtDEstinatario
            // 
            this.txtDEstinatario.Location = new System.Drawing.Point(19, 25);
            this.txtDEstinatario.Name = "txtDEstinatario";
            this.txtDEstinatario.Size = new System.Drawing.Size(236, 20);
            this.txtDEstinatario.TabIndex = 27;
            // 
            // ckb_NumeracionIndependienteRendicion
            // 
            this.ckb_NumeracionIndependienteRendicion.AutoSize = true;
            this.ckb_NumeracionIndependienteRendicion.Location = new System.Drawing.Point(15, 460);
            this.ckb_NumeracionIndependienteRendicion.Name = "ckb_NumeracionIndependienteRendicion";
            this.ckb_NumeracionIndependienteRendicion.Size = new System.Drawing.Size(238, 17);
            this.ckb_NumeracionIndependienteRendicion.TabIndex = 45;
            this.ckb_NumeracionIndependienteRendicion.Text = "Activar numeracion independiente Rendicion";
            this.ckb_NumeracionIndependienteRendicion.UseVisualStyleBackColor = true;
            this.ckb_NumeracionIndependienteRendicion.CheckedChanged += new System.EventHandler(this.ckb_NumeracionIndependienteRendicion_CheckedChanged);
            // 
            // txtRendicionNumero
            // 
            this.txtRendicionNumero.Location = new System.Drawing.Point(65, 483);
            this.txtRendicionNumero.Name = "txtRendicionNumero";
            this.txtRendicionNumero.Size = new System.Drawing.Size(188, 20);
            this.txtRendicionNumero.TabIndex = 46;
            // 
            // ckb_SepararDatosGastos
            // 
            this.ckb_SepararDatosGastos.AutoSize = true;
            this.ckb_SepararDatosGastos.Location = new System.Drawing.Point(12, 144);
            this.ckb_SepararDatosGastos.Name = "ckb_SepararDatosGastos";
            this.ckb_SepararDatosGastos.Size = new System.Drawing.Size(145, 17);
            this.ckb_SepararDatosGastos.TabIndex = 47;
            this.ckb_SepararDatosGastos.Text = "Separar Datos de Facura";
            this.ckb_SepararDatosGastos.UseVisualStyleBackColor = true;
            // 
            // ckb_InvertirOrdenGravados
            // 
            this.ckb_InvertirOrdenGravados.AutoSize = true;
            this.ckb_InvertirOrdenGravados.Location = new System.Drawing.Point(12, 269);
            this.ckb_InvertirOrdenGravados.Name = "ckb_InvertirOrdenGravados";
            this.ckb_InvertirOrdenGravados.Size = new System.Drawing.Size(226, 17);
            this.ckb_InvertirOrdenGravados.TabIndex = 48;
            this.ckb_InvertirOrdenGravados.Text = "Invertir orden de Gravados y No Gravados";
            this.ckb_InvertirOrdenGravados.UseVisualStyleBackColor = true;
            // 
            // frmConfiguracionEstetica
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.White;
            this.ClientSize = new System.Drawing.Size(836, 538);
            this.Controls.Add(this.ckb_InvertirOrdenGravados);
            this.Controls.Add(this.ckb_SepararDatosGastos);
            this.Controls.Add(this.txtRendicionNumero);
            this.Controls.Add(this.ckb_NumeracionIndependienteRendicion);
            this.Controls.Add(this.groupBox6);
            this.Controls.Add(this.txt_formadePago);
            this.Controls.Add(this.label9);
            this.Controls.Add(this.groupBox5);
            this.Controls.Add(this.ckbOcultarCAE);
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
            this.groupBox5.ResumeLayout(false);
            this.groupBox5.PerformLayout();
            this.groupBox6.ResumeLayout(false);
            this.groupBox6.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.CheckBox chkMargenes;
        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.RadioButton rdioDespuesDatosFactura;
        private System.Windows.Forms.RadioButton rdioFinal;
        private System.Windows.Forms.Button btnGuardar;
        private System.Windows.Forms.CheckBox chkPuntosValores;
        private System.Windows.Forms.CheckBox chkLineaPuntosDetallesValores;
        private System.Windows.Forms.CheckBox chkMostrarDatosFacturaSeparados;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.TextBox txtCodigoRemito;
        private System.Windows.Forms.TextBox txtCaracterLineaDetalleValor;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.ComboBox cmbTamañoLetraDetalle;
        private System.Windows.Forms.GroupBox groupBox2;
        private System.Windows.Forms.CheckBox chkMostrarTotalNoGravado;
        private System.Windows.Forms.CheckBox chkMostrarTotal;
        private System.Windows.Forms.CheckBox chkMostrarIVA10;
        private System.Windows.Forms.CheckBox chkMostrarIVA21;
        private System.Windows.Forms.CheckBox chkMostrarIVA27;
        private System.Windows.Forms.CheckBox chkMostrarTotalGravado;
        private System.Windows.Forms.CheckBox chkMostrarTotalExento;
        private System.Windows.Forms.TextBox txtTextoSubtotalNoGravadosA;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.Label label5;
        private System.Windows.Forms.TextBox txtNroRemitoFile;
        private System.Windows.Forms.RadioButton rdioPrincipio;
        private System.Windows.Forms.TextBox txtTituloGastosNoGravados;
        private System.Windows.Forms.Label label6;
        private System.Windows.Forms.Label label7;
        private System.Windows.Forms.ComboBox cmbTipoHoja;
        private System.Windows.Forms.Label label8;
        private System.Windows.Forms.TextBox txtConceptosGravadosSeparados;
        private System.Windows.Forms.TextBox txtTextoImporteNetoB;
        private System.Windows.Forms.Label label10;
        private System.Windows.Forms.TextBox txtTextoImporteNetoA;
        private System.Windows.Forms.Label label11;
        private System.Windows.Forms.TextBox txtTextoSubtotalNoGravadosB;
        private System.Windows.Forms.Label label12;
        private System.Windows.Forms.GroupBox groupBox3;
        private System.Windows.Forms.GroupBox groupBox4;
        private System.Windows.Forms.CheckBox ckb_invertirGravados;
        private System.Windows.Forms.CheckBox ckb_MostrarNoGravadosEnDetalle;
        private System.Windows.Forms.TextBox txt_IVAcuentaTerceros;
        private System.Windows.Forms.Label label13;
        private System.Windows.Forms.CheckBox cbkMostrarIvaCuentaTerceros;
        private System.Windows.Forms.CheckBox ckbOrdernarGastosSegunOrdenDeCarga;
        private System.Windows.Forms.PictureBox pictureBox1;
        private System.Windows.Forms.CheckBox ckbOcultarCAE;
        private System.Windows.Forms.GroupBox groupBox5;
        private System.Windows.Forms.CheckBox ckb_UtilizarAdobe;
        private System.Windows.Forms.TextBox txt_formadePago;
        private System.Windows.Forms.Label label9;
        private System.Windows.Forms.GroupBox groupBox6;
        private System.Windows.Forms.TextBox txtDEstinatario;
        private System.Windows.Forms.CheckBox ckb_NumeracionIndependienteRendicion;
        private System.Windows.Forms.TextBox txtRendicionNumero;
        private System.Windows.Forms.CheckBox ckb_MostrarNoGravadosRendiciones;
        private System.Windows.Forms.CheckBox ckb_SepararDatosGastos;
        private System.Windows.Forms.CheckBox ckb_InvertirOrdenGravados;
    }
}
