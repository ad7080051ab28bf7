/*
 * Shows an electronic invoice in a ReportViewer. The constructor keeps the invoice and picks the
 * RDLC layout from the "Margenes" setting. On Load, CargarReporteFactura fills report parameters
 * from app settings and invoice fields, then builds two line-aligned texts, Detalle (labels) and
 * DetalleValores (amounts), that the report shows side by side, and refreshes the viewer. The
 * barcode is written to disk as an image and passed to the report as a "File:" path, as is the
 * logo. The configuration form receives the viewer and this form, and printing goes through the
 * viewer's own print dialog.
 */
using System ;
using System.Configuration ;
using System.IO ;
using System.Windows.Forms ;
using FacturaElectronica ;

namespace FacturaElectronicaGenerico
{
    public partial class frmPrincipal : Form
    {

        #region "Variables Globales"

        /// <summary>
        /// Set once in the constructor and read by CargarReporteFactura, which is public and can be
        /// run again to rebuild the report from the same invoice.
        /// </summary>
        private Factura _Factura ;

        #endregion // Fin Declaración Variables

        #region "Constructores"
        
        public frmPrincipal( Factura Factura, string Version )
        {
            InitializeComponent();

            _Factura = Factura ;

            this.Text = "Factura " + Version;

            // AppSettings returns null for a missing key, so a missing "Margenes" entry throws
            // here on ToString before the form is shown.
            CambiarReporte( ConfigurationManager.AppSettings[ "Margenes" ].ToString( ) );
        }
        
        #endregion // Fin Constructores

        #region "Metodos"

        private void frmPrincipal_Load( object sender, EventArgs e )
        {
            // Must be true before rendering, or the logo and barcode images, which the report gets
            // as "File:" paths, are not loaded.
            reportViewerFactura.LocalReport.EnableExternalImages = true ;  
            
            CargarReporteFactura( );
        }

        /// <summary>
        /// "0" selects FacturaAFIP.rdlc and "1" selects FacturaAFIPMargenes.rdlc, both resolved
        /// against the current working directory rather than the executable folder; any other value
        /// assigns an empty ReportPath.
        /// </summary>
        private void CambiarReporte( string Margenes )
        {
            string Ruta = "";

            if ( Margenes == "0" )
            {
                Ruta = Path.Combine( Environment.CurrentDirectory, "FacturaAFIP.rdlc" );
            }
            else if ( Margenes == "1" )
            {
                Ruta = Path.Combine( Environment.CurrentDirectory, "FacturaAFIPMargenes.rdlc" );
            }

            reportViewerFactura.LocalReport.ReportPath = Ruta;
        }

        /// <summary>
        /// Copies nine issuer settings into report parameters of the same names; a missing key
        /// throws on ToString.
        /// </summary>
        private void CargarDatosPersonalizados( )
        {
            string RazonSocial = ConfigurationManager.AppSettings["RazonSocial"].ToString();
            string DomicilioComercial = ConfigurationManager.AppSettings["DomicilioComercial"].ToString();
            string DatosContacto = ConfigurationManager.AppSettings["DatosContacto"].ToString();
            string CondicionIVA = ConfigurationManager.AppSettings["CondicionIVA"].ToString();
            string CUIT = ConfigurationManager.AppSettings["CUIT"].ToString();
            string IngresosBrutos = ConfigurationManager.AppSettings["IngresosBrutos"].ToString();
            string FechaInicioActividades = ConfigurationManager.AppSettings["FechaInicioActividades"].ToString();
            string RutaLogo = ConfigurationManager.AppSettings["RutaLogo"].ToString();
            string MostrarAnticipos = ConfigurationManager.AppSettings["MostrarAnticipos"].ToString();

            AgregarParametroFactura( "RazonSocial", RazonSocial );
            AgregarParametroFactura( "DomicilioComercial", DomicilioComercial );
            AgregarParametroFactura( "DatosContacto", DatosContacto );
            AgregarParametroFactura( "CondicionIVA", CondicionIVA );
            AgregarParametroFactura( "CUIT", CUIT );
            AgregarParametroFactura( "IngresosBrutos", IngresosBrutos );
            AgregarParametroFactura( "FechaInicioActividades", FechaInicioActividades );
            // The "File:" prefix makes the logo setting usable as an external image path in the
            // report.
            AgregarParametroFactura( "RutaLogo", "File:" + RutaLogo );
            AgregarParametroFactura( "MostrarAnticipos", MostrarAnticipos );
        }

        /// <summary>
        /// Reapplies the layout first, because parameters can only be set on the report currently
        /// loaded; every name passed to AgregarParametroFactura must exist in that RDLC.
        /// </summary>
        public void CargarReporteFactura( )
        {
            try
            {
                CambiarReporte( ConfigurationManager.AppSettings[ "Margenes" ].ToString( ) );

                CargarDatosPersonalizados( );

                string UbicacionDescripcion = ConfigurationManager.AppSettings[ "UbicacionDescripcion" ].ToString( );

                AgregarParametroFactura( "TipoFactura", _Factura.TipoFactura.Nombre );

                AgregarParametroFactura( "TipoFacturaLetra", _Factura.TipoFactura.Letra );

                AgregarParametroFactura( "TipoFacturaCodigo", "Código " + _Factura.TipoFactura.Codigo );
                   
                AgregarParametroFactura( "NroFactura", _Factura.NroFactura );

                AgregarParametroFactura( "FechaFactura", _Factura.FechaFactura );

                AgregarParametroFactura( "NombreCliente", _Factura.NombreCliente );

                AgregarParametroFactura( "DomicilioCliente", _Factura.Domicilio + ", " + _Factura.Localidad );

                AgregarParametroFactura( "IVA", _Factura.CondicionIVA );

                AgregarParametroFactura( "CUITCliente", _Factura.CUITCliente );

                // Amounts use the "0.00" format with the current culture's decimal separator, e.g.
                // 1500 becomes "1500.00".
                AgregarParametroFactura( "TotalGravado", string.Format( "{0:0.00}", _Factura.TotalGravado ) );

                // With taxes, the non-taxed total includes them: TotalNoGravado 100 and
                // TotalGravamenes 21 give "121.00". The same rule is repeated for the subtotal
                // line in DetalleValores below.
                if ( _Factura.TieneGravamenes )
                {
                    AgregarParametroFactura( "TotalNoGravado", string.Format( "{0:0.00}", ( _Factura.TotalNoGravado + _Factura.TotalGravamenes ) ) );
                }
                else
                {
                    AgregarParametroFactura( "TotalNoGravado", string.Format( "{0:0.00}", ( _Factura.TotalNoGravado) ) );
                }

                AgregarParametroFactura( "TotalIVA", string.Format( "{0:0.00}", _Factura.TotalIVA ) );

                AgregarParametroFactura( "Total", string.Format( "{0:0.00}", _Factura.Total ) );

                string RecibosNumero = "";
                // Joins receipt numbers with ", ", e.g. receipts 12 and 15 give "12, 15"; no
                // receipts give an empty string.
                foreach ( ReciboAdelanto Recibo in _Factura.Recibos )
                {
                    if ( RecibosNumero == "" )
                    {
                        RecibosNumero += Recibo.Numero.ToString();  
                    }
                    else
                    {
                        RecibosNumero += ", " + Recibo.Numero.ToString();                          
                    }
                }

                AgregarParametroFactura( "RecibosNumero", RecibosNumero );

                AgregarParametroFactura( "Anticipo", string.Format( "{0:0.00}", _Factura.Anticipo ) );

                AgregarParametroFactura( "SaldoFavor", string.Format( "{0:0.00}", _Factura.SaldoFavor ) );

                // Only a strictly positive balance gives "Nuestro"; zero or negative gives
                // "Vuestro".
                if (_Factura.SaldoFavor > 0)
                {
                    AgregarParametroFactura("SaldoFavorTexto", "Nuestro");
                }
                else
                {
                    AgregarParametroFactura("SaldoFavorTexto", "Vuestro");
                }

                AgregarParametroFactura( "CodigoBarra", _Factura.CodigoBarra.ToString() );

                AgregarParametroFactura( "CAE", "CAE: " + _Factura.CAE.ToString() );

                AgregarParametroFactura( "VencimientoCAE", "Fecha VTO.: " + _Factura.VencimientoCAE );

                AgregarParametroFactura( "RutaCodigoBarra", ObtenerRutaCodigoBarra( _Factura.CodigoBarra ) );

                // PendienteCAE is set only when the CAE is blank; otherwise this method leaves it
                // untouched.
                if ( _Factura.CAE.Trim() == "" ) 
                {
                    AgregarParametroFactura( "PendienteCAE", "Pendiente de Autorizar CAE" );
                }

                // Detalle and DetalleValores must keep the same number of lines so each amount
                // prints beside its label: every newline added to one is matched in the other, and
                // label-only rows get an empty line in the values text.
                string Detalle = "";

                string DetalleValores = "";

                // Stays true until some line is written; when false, the block after each section
                // adds one extra newline to both texts, leaving a blank line between sections.
                bool primero = true ;

                // Invoice data rows produce "Nombre: Valor" lines in Detalle only; the first row
                // adds no newline to either text, so both still start on the same line.
                foreach ( DatoFactura DF in _Factura.DatosFactura )
                {
                    if ( primero ) 
                    {
                        Detalle = DF.Nombre + ": " + DF.Valor ;

                        primero = false ;
                    }
                    else 
                    {
                        Detalle = Detalle + System.Environment.NewLine + DF.Nombre + ": " + DF.Valor ;

                        DetalleValores = DetalleValores + System.Environment.NewLine ;    
                    }
                }

                // Setting "2" puts the description right after the data rows, separated by a blank
                // line; the values text gets the same two newlines.
                if ( UbicacionDescripcion == "2" )
                {
                    Detalle = Detalle + System.Environment.NewLine + System.Environment.NewLine + _Factura.Descripcion ;

                    DetalleValores = DetalleValores + System.Environment.NewLine + System.Environment.NewLine ;

                    primero = false ;
                }

                if ( primero == false )
                {
                    Detalle = Detalle + System.Environment.NewLine ;

                    DetalleValores = DetalleValores + System.Environment.NewLine ;
                }

                // Each tax line puts its description in Detalle and "$" plus its amount on the
                // matching line of DetalleValores.
                foreach ( Gravamen Grav in _Factura.Gravamenes )
                {
                    if ( primero ) 
                    {
                        Detalle = Grav.Descripcion ;

                        DetalleValores = "$" + string.Format( "{0:0.00}", Grav.Valor )  ;
   
                        primero = false ;
                    }
                    else 
                    {
                        Detalle = Detalle + System.Environment.NewLine + Grav.Descripcion ;

                        DetalleValores = DetalleValores + System.Environment.NewLine + "$" + string.Format( "{0:0.00}", Grav.Valor )  ;
                    }
                }

                if ( primero == false )
                {
                    Detalle = Detalle + System.Environment.NewLine ;

                    DetalleValores = DetalleValores + System.Environment.NewLine ;
                }

                foreach ( Gasto Gast in _Factura.GastosNoGravados )
                {
                    if ( primero ) 
                    {
                        Detalle = Gast.Concepto ;

                        DetalleValores = "$" + string.Format( "{0:0.00}", Gast.ValorConcepto )  ;
   
                        primero = false ;
                    }
                    else 
                    {
                        Detalle = Detalle + System.Environment.NewLine + Gast.Concepto ;

                        DetalleValores = DetalleValores + System.Environment.NewLine + "$" + string.Format( "{0:0.00}", Gast.ValorConcepto ) ;
                    }
                }

                // PadLeft(90) right-aligns the subtotal label: this 26-character label gets 64
                // leading spaces.
                string EtiquetaIVA =  "Gastos no Gravados con IVA";

                EtiquetaIVA = EtiquetaIVA.PadLeft( 90 );

                Detalle = Detalle + System.Environment.NewLine + EtiquetaIVA ;

                if (_Factura.TieneGravamenes)
                {
                    DetalleValores = DetalleValores + System.Environment.NewLine + "$" + string.Format("{0:0.00}", ( _Factura.TotalNoGravado + _Factura.TotalGravamenes ) );
                }
                else
                {
                    DetalleValores = DetalleValores + System.Environment.NewLine + "$" + string.Format("{0:0.00}", ( _Factura.TotalNoGravado ) );
                }

                // Forced to false, so the separator below always runs and the taxed-expense loop
                // always takes its else branch, appending after a newline.
                primero = false ;

                if ( primero == false )
                {
                    Detalle = Detalle + System.Environment.NewLine ;

                    DetalleValores = DetalleValores + System.Environment.NewLine ;
                }

                foreach ( Gasto Gast in _Factura.GastosGravados )
                {
                    if ( primero ) 
                    {
                        Detalle = Gast.Concepto ;

                        DetalleValores = "$" + string.Format( "{0:0.00}", Gast.ValorConcepto )  ;
   
                        primero = false ;
                    }
                    else 
                    {
                        Detalle = Detalle + System.Environment.NewLine + Gast.Concepto ;

                        DetalleValores = DetalleValores + System.Environment.NewLine + "$" + string.Format( "{0:0.00}", Gast.ValorConcepto ) ;
                    }
                }

                // This 23-character label is padded with 67 spaces; its amount is TotalGravado,
                // the same value sent as the TotalGravado parameter.
                EtiquetaIVA =  "Gastos Gravados con IVA";

                EtiquetaIVA = EtiquetaIVA.PadLeft( 90 );

                Detalle = Detalle + System.Environment.NewLine + EtiquetaIVA ;

                DetalleValores = DetalleValores + System.Environment.NewLine + "$" + string.Format( "{0:0.00}",  _Factura.TotalGravado ) ;

                // Three newlines leave two blank lines before the "Son Pesos" line.
                Detalle = Detalle + System.Environment.NewLine ;

                Detalle = Detalle + System.Environment.NewLine ;

                Detalle = Detalle + System.Environment.NewLine ;

                // Rounded to two places and printed with default formatting, e.g. 1234.567 gives
                // "1234.57" and 1234.5 gives "1234.5", not the "0.00" format used elsewhere.
                Detalle = Detalle + "Son Pesos: $" + Math.Round( _Factura.Total, 2) ; 

                // The converted total is upper-cased and placed on the line after "Son Pesos".
                string TotalEnLetras = FacturaElectronica.Utils.getInstancia.Convert( _Factura.Total ).ToUpper() ;

                Detalle = Detalle + System.Environment.NewLine + TotalEnLetras ;

                // Four newlines match the three blank/total lines and the text line added to
                // Detalle, keeping both texts the same length.
                DetalleValores = DetalleValores + System.Environment.NewLine ;

                DetalleValores = DetalleValores + System.Environment.NewLine ;

                DetalleValores = DetalleValores + System.Environment.NewLine ;

                DetalleValores = DetalleValores + System.Environment.NewLine ;

                // Setting "1" appends the description last; no value lines are needed after it.
                if ( UbicacionDescripcion == "1" )
                {
                    Detalle = Detalle + System.Environment.NewLine + System.Environment.NewLine + _Factura.Descripcion ;
                }

                AgregarParametroFactura( "Detalle", Detalle );

                AgregarParametroFactura( "DetalleValores", DetalleValores );

                // Renders the report with all parameters set above.
                reportViewerFactura.RefreshReport();
            }
            catch (Exception ex)
            {
                // Shows the short message, then the full exception text, and rethrows so the
                // caller also sees the failure.
                MessageBox.Show( ex.Message );
                MessageBox.Show( ex.ToString() );
                throw ;
            }
        }

        /// <summary>
        /// Draws the number as a Code 128 barcode and saves it under the application base directory
        /// in CodigosBarra, named after the number with a .jpg extension, so the same number
        /// overwrites its earlier file; an empty number gives an empty path and no file.
        /// </summary>
        public string ObtenerRutaCodigoBarra( string Numero )
        {
            if ( Numero != "" )
            {
                iTextSharp.text.pdf.Barcode128 b = new iTextSharp.text.pdf.Barcode128() ;

                b.Code = Numero;

                System.Drawing.Image img = b.CreateDrawingImage( System.Drawing.Color.Black, System.Drawing.Color.White );

                // The folder is created on first use.
                String rutaCodigoBarra = System.AppDomain.CurrentDomain.BaseDirectory + "\\CodigosBarra\\";

                if (!System.IO.Directory.Exists( rutaCodigoBarra ))
                {
                    System.IO.Directory.CreateDirectory( rutaCodigoBarra );
                }

                string rutaCompleta = rutaCodigoBarra + Numero + ".jpg";

                img.Save(  rutaCompleta ); // Creo el barcode a partir de los datos tenidos. 

                // Disposed after saving, since the report reads the image from disk rather than
                // from this object.
                img.Dispose();
               
                // Returned with the "File:" prefix for the report's external-image parameter.
                return "File:" + rutaCompleta;
            } 
            else 
            {
                return "";
            }
        }

        /// <summary>
        /// Sends a one-element array, so each call sets only this parameter and leaves the others
        /// as already set; the name must match a parameter in the loaded RDLC.
        /// </summary>
        private void AgregarParametroFactura( string NombreParametro, string Valor )
        {
            Microsoft.Reporting.WinForms.ReportParameter reportParameter = new Microsoft.Reporting.WinForms.ReportParameter();

            reportParameter.Name = NombreParametro;	

            reportParameter.Values.Add( Valor );	

            reportViewerFactura.LocalReport.SetParameters(new Microsoft.Reporting.WinForms.ReportParameter[] { reportParameter });
        }

        private void btnConfiguracion_Click(object sender, EventArgs e)
        {
            // Opened modally with the viewer and this form, so any change it makes to them is in
            // place when it closes.
            frmConfiguracion frm = new frmConfiguracion( reportViewerFactura, this );

            frm.ShowDialog();
        }

        #endregion

        private void pictImprimir_Click(object sender, EventArgs e)
        {
            // Opens the viewer's print dialog for the report as currently rendered.
            this.reportViewerFactura.PrintDialog();
        }
    }
}
