/*
 * Reads a set of fixed-name XML files from the working directory and builds either an invoice
 * (Factura) with its attached receipt, or a standalone receipt (Recibo). ObtenerFactura and
 * ObtenerRecibo each create empty models and pass them by ref to one reader per file, so every
 * reader fills in or appends to the same object. Each reader skips its file silently when it is
 * absent. Each expects a root element named xml, uses its last data child, and walks that child's
 * row elements. Single-row files use only the last row; list files add one item per row. The
 * shared Linea property records the last step reached, and a lazily created singleton exposes the
 * whole service.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Xml;
using System.IO;
using Web;
using BaseDatos;

namespace FacturaElectronica
{
    /// <summary>
    /// One lazily created instance holds the connection settings, the database wrapper, the
    /// progress marker and all the XML readers. Because state lives on that instance, every caller
    /// of getInstancia sees the same ConnectionString, AñoOffice and Linea values.
    /// </summary>
    public class Sistema
    {
        #region Constructor
        /// <summary>
        /// The private constructor makes getInstancia the only way to obtain an object, so all
        /// settings are shared through one instance.
        /// </summary>
        private Sistema() { }

        #region Singleton
        /// <summary>
        /// Stays null until getInstancia is first read. From then on every read returns this same
        /// object.
        /// </summary>
        static Sistema Instancia;
        public static Sistema getInstancia
        {
            get
            {
                // The instance is created on the first read only. For example, the first access
                // builds it and the second returns that same reference.
                if (Instancia == null)
                {
                    Instancia = new Sistema();
                }
                return Instancia;
            }
        }
        #endregion
        #endregion

        #region Parámetros
        /// <summary>
        /// ObtenerConexion reads this when it first builds the database wrapper, so set it before
        /// that call. Changes made later do not reach a wrapper that already exists.
        /// </summary>
        string connectionString;
        public string ConnectionString
        {
            get { return connectionString; }
            set { connectionString = value; }
        }

        /// <summary>
        /// This is passed, together with ConnectionString, to the clsAccess constructor the first
        /// time ObtenerConexion runs.
        /// </summary>
        int añoOffice;
        public int AñoOffice
        {
            get { return añoOffice; }
            set { añoOffice = value; }
        }
        #endregion

        #region Modelizados
        /// <summary>
        /// Holds the database wrapper that ObtenerConexion creates once and then reuses.
        /// </summary>
        private clsAccess access;

        private clsAccess Access
        {
            get { return access; }
            set { access = value; }
        }

        /// <summary>
        /// Builds the wrapper on the first call from the current ConnectionString and AñoOffice,
        /// then returns that same object on every later call.
        /// </summary>
        private clsAccess ObtenerConexion()
        {
            if (Access == null)
            {
                Access = new clsAccess(ConnectionString, AñoOffice);
            }
            return Access;
        }
        #endregion

        /// <summary>
        /// A progress marker that the readers overwrite as they advance. After an exception it
        /// still holds the label of the last step that completed, which shows where reading
        /// stopped.
        /// </summary>
        string linea;
        public string Linea
        {
            get { return linea; }
            set { linea = value; }
        }


        /// <summary>
        /// Builds a complete invoice. The print header goes first, then the concepts, expenses,
        /// levies and advances, and finally a receipt header and detail that are attached as
        /// Factura.Recibo. Any file that is absent leaves its part of the model untouched.
        /// </summary>
        public Factura ObtenerFactura()
        {
            Linea = "ObtenerFactura";
            Factura Factura = new Factura();
            Recibo Recibo = new Recibo();

            // These are relative paths, so they resolve against the process's current working
            // directory, not the assembly's folder.
            string DataXML = "datfac.xml";
            string GravamenesXML = "grvfac.xml";
            string GastosXML = "gstfac.xml";
            string ImpresionXML = "impresion_factura.xml";
            string AdelantosXML = "adlint.xml";
            string ReciboCabeceraXML = "recibo_cabecera.xml";
            string ReciboDetalleXML = "recibo_detalle.xml";

            // This reader must run before LeerGastosXML. The expenses reader reads
            // Factura.CondicionIVA and Factura.TipoFactura.Letra, which only this header file
            // sets.
            LeerImpresionXML(ImpresionXML, ref Factura);
            Linea = "ObtenerFactura-LeerImpresionXML";
            LeerDatosXML(DataXML, ref Factura);
            Linea = "ObtenerFactura-LeerDatosXML";
            LeerGastosXML(GastosXML, ref Factura);
            Linea = "ObtenerFactura-LeerGastosXML";
            LeerGravamenesXML(GravamenesXML, ref Factura);
            Linea = "ObtenerFactura-LeerGravamenes";
            LeerAdelantosXML(AdelantosXML, ref Factura);
            Linea = "ObtenerFactura-LeerAdelantos";
            // The receipt is read into its own object and joined to the invoice below. The client
            // file is read only by ObtenerRecibo, not here.
            LeerReciboCabeceraXML(ReciboCabeceraXML, ref Recibo);
            Linea = "ObtenerFactura-ReciboCabecera";
            LeerReciboDetalleXML(ReciboDetalleXML, ref Recibo);
            Linea = "ObtenerFactura-ReciboDetalle";

            // The receipt is attached even when neither receipt file exists. In that case
            // Factura.Recibo is the freshly constructed, unfilled Recibo.
            Factura.Recibo = Recibo;

            return Factura;
        }

        /// <summary>
        /// Builds a standalone receipt from the header, detail and client files. The Linea labels
        /// it writes reuse the ObtenerFactura prefix.
        /// </summary>
        public FacturaElectronica.Recibo ObtenerRecibo()
        {
            Recibo Recibo = new Recibo();

            string ReciboCabeceraXML = "recibo_cabecera.xml";
            string ReciboDetalleXML = "recibo_detalle.xml";
            string ReciboClienteXML = "recibo_cliente.xml";

            LeerReciboCabeceraXML(ReciboCabeceraXML, ref Recibo);
            Linea = "ObtenerFactura-ReciboCabecera";
            LeerReciboDetalleXML(ReciboDetalleXML, ref Recibo);
            Linea = "ObtenerFactura-ReciboDetalle";
            // The client file is read last. It overwrites only the name, address, locality and
            // VAT-condition fields on the Recibo that the earlier files filled.
            LeerReciboClienteXML(ReciboClienteXML, ref Recibo);
            Linea = "ObtenerFactura-ReciboCliente";

            return Recibo;
        }

        /// <summary>
        /// Adds one ItemRecibo to Recibo.Detalle for each row element, keeping row order. A file
        /// with a data element but no rows adds nothing, and existing detail items are kept.
        /// </summary>
        private void LeerReciboDetalleXML(string ReciboDetalleXML, ref Recibo Recibo)
        {

            if (File.Exists(ReciboDetalleXML))
            {
                XmlDocument Documento = new XmlDocument();
                Documento.Load(ReciboDetalleXML);
                // SelectSingleNode("xml") finds the root only when it is named xml. Another root
                // name gives null, and the foreach that follows then throws.
                XmlNode FacturaXml = Documento.SelectSingleNode("xml");
                XmlNode DataXml = null;

                // When several data elements exist, the loop keeps the last one it visits.
                foreach (XmlNode Nodo in FacturaXml.ChildNodes)
                {
                    if (Nodo.LocalName == "data")
                    {
                        DataXml = Nodo;
                    }
                }

                XmlNode Fila = null;
                if (DataXml != null)
                {
                    foreach (XmlNode Nodo in DataXml.ChildNodes)
                    {
                        if (Nodo.LocalName == "row")
                        {
                            Fila = Nodo;

                            // Attribute lookups ignore case, so CHKNRO, chknro and ChkNro all
                            // match. A missing attribute leaves that item field at its default.
                            var Rnro = GetNamedItemCaseInsensitive(Fila.Attributes, "CHKNRO");
                            var Rban = GetNamedItemCaseInsensitive(Fila.Attributes, "CHKBAN");
                            var Rval = GetNamedItemCaseInsensitive(Fila.Attributes, "CHKVLR");

                            ItemRecibo Item = new ItemRecibo();
                            if (Rnro != null)
                            {
                                Item.CHKNRO = Rnro.Value;
                            }
                            if (Rban != null)
                            {
                                Item.CHKBAN = Rban.Value;
                            }
                            if (Rval != null)
                            {
                                // The dot is replaced by a comma before parsing with the current
                                // culture. For example, "1500.75" becomes "1500,75", which parses
                                // to 1500.75 only under a culture whose decimal separator is the
                                // comma.
                                Item.CHKVLR = decimal.Parse(Rval.Value.Replace(".", ","));
                            }
                            Recibo.Detalle.Add(Item);

                        }
                    }
                }
            }
        }

        /// <summary>
        /// Fills the receipt's client name, address, locality and VAT-condition text from the last
        /// row. Any attribute that is missing leaves the earlier value in place.
        /// </summary>
        private void LeerReciboClienteXML(string ReciboClienteXML, ref Recibo Recibo)
        {
            if (File.Exists(ReciboClienteXML))
            {
                XmlDocument Documento = new XmlDocument();
                Documento.Load(ReciboClienteXML);
                XmlNode FacturaXml = Documento.SelectSingleNode("xml");
                XmlNode DataXml = null;

                foreach (XmlNode Nodo in FacturaXml.ChildNodes)
                {
                    if (Nodo.LocalName == "data")
                    {
                        DataXml = Nodo;
                    }
                }

                XmlNode Fila = null;
                if (DataXml != null)
                {
                    foreach (XmlNode Nodo in DataXml.ChildNodes)
                    {
                        if (Nodo.LocalName == "row")
                        {
                            Fila = Nodo;
                        }
                    }
                }

                // Fila is null when the file has no row, so a client file needs at least one row.
                XmlNode Nombre = GetNamedItemCaseInsensitive(Fila.Attributes, "nombre");
                // The lookup ignores case, so "nombre" and "Nombre" find the same attribute. The
                // second assignment therefore writes the same value again, and the same holds for
                // domicilio and Domicilio.
                XmlNode NombreCliente = GetNamedItemCaseInsensitive(Fila.Attributes, "Nombre");
                XmlNode Domicilio = GetNamedItemCaseInsensitive(Fila.Attributes, "domicilio");
                XmlNode DomicilioCliente = GetNamedItemCaseInsensitive(Fila.Attributes, "Domicilio");
                XmlNode Localidad = GetNamedItemCaseInsensitive(Fila.Attributes, "localidad");
                // The attribute name searched is condivafact, with a final t, although the
                // variable is named condivafac.
                XmlNode condivafac = GetNamedItemCaseInsensitive(Fila.Attributes, "condivafact");

                if (Nombre != null)
                {
                    Recibo.NombreCliente = Nombre.Value;
                }
                if (NombreCliente != null)
                {
                    Recibo.NombreCliente = NombreCliente.Value;
                }
                if (Domicilio != null)
                {
                    Recibo.DireccionCliente = Domicilio.Value;
                }
                if (DomicilioCliente != null)
                {
                    Recibo.DireccionCliente = DomicilioCliente.Value;
                }
                if (Localidad != null)
                {
                    Recibo.LocalidadCliente = Localidad.Value;
                }
                // The single-letter code is uppercased before comparing, so "s" and "S" both map
                // to the same text. A code that matches none of the six letters leaves
                // CondicionIVACliente unchanged.
                if (condivafac!=null)
                {
                    if(condivafac.Value.ToUpper()=="S")
                    {
                        Recibo.CondicionIVACliente = "Responsable inscripto";
                    }
                    else if(condivafac.Value.ToUpper()=="N")
                    {
                        Recibo.CondicionIVACliente = "Responsable no inscripto";
                    }
                    else if(condivafac.Value.ToUpper()=="M")
                    {
                        Recibo.CondicionIVACliente = "Monotributista";
                    }
                    else if(condivafac.Value.ToUpper()=="E")
                    {
                        Recibo.CondicionIVACliente = "Exento";
                    }
                    else if(condivafac.Value.ToUpper()=="F")
                    {
                        Recibo.CondicionIVACliente = "Consumidor Final";
                    }
                    else if(condivafac.Value.ToUpper()=="X")
                    {
                        Recibo.CondicionIVACliente = "Exento con IVA";
                    }
                }

            }
        }

        /// <summary>
        /// Fills the receipt header from the last row of the file. The file must contain at least
        /// one row, because the lookups below dereference Fila without checking it for null.
        /// </summary>
        private void LeerReciboCabeceraXML(string ReciboCabeceraXML, ref Recibo Recibo)
        {
            if (File.Exists(ReciboCabeceraXML))
            {
                Linea = "ExisteReciboCabecera";
                XmlDocument Documento = new XmlDocument();
                Documento.Load(ReciboCabeceraXML);
                XmlNode FacturaXml = Documento.SelectSingleNode("xml");
                XmlNode DataXml = null;
                foreach (XmlNode Nodo in FacturaXml.ChildNodes)
                {
                    if (Nodo.LocalName == "data")
                    {
                        DataXml = Nodo;
                    }
                }

                XmlNode Fila = null;
                if (DataXml != null)
                {
                    foreach (XmlNode Nodo in DataXml.ChildNodes)
                    {
                        if (Nodo.LocalName == "row")
                        {
                            Fila = Nodo;
                        }
                    }
                }
                // Shared by both date conversions below. It is written only by TryParse.
                DateTime Fecha;

                XmlNode INTNRO = GetNamedItemCaseInsensitive(Fila.Attributes, "INTNRO");
                XmlNode CLICUIT = GetNamedItemCaseInsensitive(Fila.Attributes, "CLICUIT");
                XmlNode USRSNRCUIT = GetNamedItemCaseInsensitive(Fila.Attributes, "USRSNRCUIT");
                XmlNode INTDESC = GetNamedItemCaseInsensitive(Fila.Attributes, "INTDESC");
                XmlNode INTHABER = GetNamedItemCaseInsensitive(Fila.Attributes, "INTHABER");
                XmlNode INTDEBE = GetNamedItemCaseInsensitive(Fila.Attributes, "INTDEBE");
                XmlNode FACNRO = GetNamedItemCaseInsensitive(Fila.Attributes, "FACNRO");
                XmlNode FACFECHA = GetNamedItemCaseInsensitive(Fila.Attributes, "FACFECHA");
                XmlNode FACTIP = GetNamedItemCaseInsensitive(Fila.Attributes, "FACTIP");
                XmlNode INTFUPD = GetNamedItemCaseInsensitive(Fila.Attributes, "INTFUPD");
                XmlNode INTIVAA = GetNamedItemCaseInsensitive(Fila.Attributes, "INTIVAA");
                XmlNode INTIVAB = GetNamedItemCaseInsensitive(Fila.Attributes, "INTIVAB");
                XmlNode INTORD = GetNamedItemCaseInsensitive(Fila.Attributes, "INTORD");
                XmlNode CCCIDX = GetNamedItemCaseInsensitive(Fila.Attributes, "CCCIDX");
                XmlNode ADLTCE = GetNamedItemCaseInsensitive(Fila.Attributes, "ADLTCE");
                XmlNode IMPUTAR = GetNamedItemCaseInsensitive(Fila.Attributes, "IMPUTAR");

                if (INTNRO != null)
                {
                    Recibo.Interno = INTNRO.Value;
                }
                if (CLICUIT != null)
                {
                    Recibo.CUITCliente = CLICUIT.Value;
                }
                if (USRSNRCUIT != null)
                {
                    Recibo.CUITUsuario = USRSNRCUIT.Value;
                }
                if (INTDESC != null)
                {
                    Recibo.INTDescripcion = INTDESC.Value;
                }
                // INTHABER is stored in INTMHABER. Like INTDEBE, it goes through the dot-to-comma
                // swap before a current-culture parse, so "250.40" is read as 250.40 where the
                // comma is the decimal separator.
                if (INTHABER != null)
                {
                    Recibo.INTMHABER = decimal.Parse(INTHABER.Value.Replace(".", ","));
                }
                if (INTDEBE != null)
                {
                    Recibo.INTDEBE = decimal.Parse(INTDEBE.Value.Replace(".", ","));
                }
                if (FACNRO != null)
                {
                    Recibo.NroFactura = FACNRO.Value;
                }
                if (FACTIP != null)
                {
                    Recibo.TipoFactura = FACTIP.Value;
                }
                // An unparseable date leaves FechaFactura untouched and throws nothing. In
                // contrast, a malformed amount makes decimal.Parse throw.
                if (FACFECHA != null)
                {
                    if (DateTime.TryParse(FACFECHA.Value, out Fecha))
                    {
                        // The output is day, month and four-digit year. For example, 2024-03-05
                        // becomes 05/03/2024. In a .NET custom format the slash prints the current
                        // culture's date separator.
                        Recibo.FechaFactura = string.Format("{0:dd/MM/yyyy}", Fecha);
                    }
                }
                if (INTFUPD != null)
                {
                    if (DateTime.TryParse(INTFUPD.Value, out Fecha))
                    {
                        Recibo.INTFUPD = string.Format("{0:dd/MM/yyyy}", Fecha);
                    }
                }
                if (INTIVAA != null)
                {
                    Recibo.INTIVAA = INTIVAA.Value;
                }
                if (INTIVAB != null)
                {
                    Recibo.INTIVAB = INTIVAB.Value;
                }
                if (INTORD != null)
                {
                    Recibo.INTORD = INTORD.Value;
                }
                if (CCCIDX != null)
                {
                    Recibo.CCCIDX = CCCIDX.Value;
                }
                if (ADLTCE != null)
                {
                    Recibo.ADLTCE = ADLTCE.Value;
                }
                if (IMPUTAR != null)
                {
                    Recibo.IMPUTAR = IMPUTAR.Value;
                }

                // This label is the same one LeerImpresionXML writes at its end, so Linea alone
                // cannot tell which of the two header readers finished last.
                Linea = "ImpresionLeida";
            }
        }

        /// <summary>
        /// Appends one ReciboAdelanto to Factura.Recibos for each row. This reader is protected
        /// internal, while the other readers are private.
        /// </summary>
        protected internal void LeerAdelantosXML(string AdelantosXML, ref Factura Factura)
        {
            if (File.Exists(AdelantosXML))
            {
                Linea = "ExisteAdelantos";
                XmlDocument Documento = new XmlDocument();
                Documento.Load(AdelantosXML);
                XmlNode FacturaXml = Documento.SelectSingleNode("xml");
                XmlNode DataXml = null;

                foreach (XmlNode Nodo in FacturaXml.ChildNodes)
                {
                    if (Nodo.LocalName == "data")
                    {
                        DataXml = Nodo;
                    }
                }

                XmlNode Fila = null;
                if (DataXml != null)
                {
                    foreach (XmlNode Nodo in DataXml.ChildNodes)
                    {
                        if (Nodo.LocalName == "row")
                        {
                            Fila = Nodo;
                            // A new advance object is created for every row, so each added entry
                            // is distinct even when the values repeat.
                            var Recibo = new ReciboAdelanto();

                            XmlNode FACNRO = GetNamedItemCaseInsensitive(Fila.Attributes, "FACNRO");
                            XmlNode FACFECHA = GetNamedItemCaseInsensitive(Fila.Attributes, "FACFECHA");
                            XmlNode ADLDESC = GetNamedItemCaseInsensitive(Fila.Attributes, "ADLDESC");
                            XmlNode ADLVALOR = GetNamedItemCaseInsensitive(Fila.Attributes, "ADLVALOR");
                            XmlNode ADLVALOR_TOTAL = GetNamedItemCaseInsensitive(Fila.Attributes, "ADLVALOR_TOTAL");


                            if (FACFECHA != null)
                            {
                                // DateTime.Parse throws on an unreadable date here, whereas the
                                // header readers use TryParse and skip such dates.
                                Recibo.Fecha = DateTime.Parse(FACFECHA.Value);
                            }
                            if (FACNRO != null)
                            {
                                Recibo.Numero = FACNRO.Value;
                            }
                            if (ADLDESC != null)
                            {
                                Recibo.Descripcion = ADLDESC.Value;
                            }

                            // Valor is stored as text with a comma separator, not as a number. Any
                            // part after the dot is cut to at most three characters.
                            if (ADLVALOR != null)
                            {
                                string Valor = ADLVALOR.Value;
                                // A value without a dot, such as "300", is stored exactly as
                                // given.
                                if (Valor.Contains("."))
                                {
                                    // Only the first two pieces of the split are used. For
                                    // example, "1.2.3" becomes "1,2".
                                    var Vals = Valor.Split('.');
                                    // These are the trimming cases. "12.5" keeps its single digit
                                    // and becomes "12,5". "12.50" keeps two digits and becomes
                                    // "12,50". "12.3456" has more than two digits, keeps three and
                                    // becomes "12,345".
                                    if (Vals[1].Length > 1)
                                    {
                                        if (Vals[1].Length > 2)
                                            Vals[1] = Vals[1].Substring(0, 3);
                                        else
                                            Vals[1] = Vals[1].Substring(0, 2);
                                    }
                                    string V = string.Format("{0},{1}", Vals[0], Vals[1]);
                                    Recibo.Valor = V;
                                }
                                else
                                {
                                    Recibo.Valor = Valor;
                                }
                            }

                            if (ADLVALOR_TOTAL != null)
                            {
                                // Unlike Valor, the total is parsed to a decimal after the
                                // dot-to-comma swap.
                                Recibo.Valor_Saldo = decimal.Parse(ADLVALOR_TOTAL.Value.Replace(".", ","));

                            }

                            Factura.Recibos.Add(Recibo);

                            // Linea is updated once per row. It ends at AdelantosLeido only if at
                            // least one row was read.
                            Linea = "AdelantosLeido";
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Appends one Gravamen to Factura.Gravamenes for each row, keeping each row's description
        /// and value.
        /// </summary>
        private void LeerGravamenesXML(string GravamenesXML, ref Factura Factura)
        {
            if (File.Exists(GravamenesXML))
            {
                Linea = "ExisteGravamenes";
                XmlDocument Documento = new XmlDocument();
                Documento.Load(GravamenesXML);
                XmlNode FacturaXml = Documento.SelectSingleNode("xml");
                XmlNode DataXml = null;

                foreach (XmlNode Nodo in FacturaXml.ChildNodes)
                {
                    if (Nodo.LocalName == "data")
                    {
                        DataXml = Nodo;
                    }
                }

                XmlNode Fila = null;
                if (DataXml != null)
                {
                    foreach (XmlNode Nodo in DataXml.ChildNodes)
                    {
                        if (Nodo.LocalName == "row")
                        {
                            Fila = Nodo;
                            var Gravamen = new Gravamen();
                            // These two lookups use GetNamedItem directly, so they match case
                            // exactly: GRVDESC and GRVVALOR must appear in that case. The value
                            // attribute is GRVVALOR, even though the variable is named GRVMONTO.
                            var GRVDESC = Fila.Attributes.GetNamedItem("GRVDESC");
                            var GRVMONTO = Fila.Attributes.GetNamedItem("GRVVALOR");

                            if (GRVDESC != null)
                            {
                                Gravamen.Descripcion = GRVDESC.Value;
                            }
                            if (GRVMONTO != null)
                            {
                                // Converts the dot to a comma before parsing, and reads an
                                // exponent such as "1.5E-2".
                                Gravamen.Valor = Decimal.Parse(GRVMONTO.Value.Replace(".", ","), NumberStyles.Number | NumberStyles.AllowExponent);
                            }

                            // A row with neither attribute still adds an empty Gravamen.
                            Factura.Gravamenes.Add(Gravamen);

                            Linea = "GravamenesLeidos";
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Appends one DatoFactura per row to Factura.DatosFactura. Each holds a concept number,
        /// name and value.
        /// </summary>
        private void LeerDatosXML(string DatosXML, ref Factura Factura)
        {
            if (File.Exists(DatosXML))
            {
                Linea = "ExisteDatos";
                XmlDocument Documento = new XmlDocument();
                Documento.Load(DatosXML);
                XmlNode FacturaXml = Documento.SelectSingleNode("xml");
                XmlNode DataXml = null;

                foreach (XmlNode Nodo in FacturaXml.ChildNodes)
                {
                    if (Nodo.LocalName == "data")
                    {
                        DataXml = Nodo;
                    }
                }

                XmlNode Fila = null;
                if (DataXml != null)
                {
                    foreach (XmlNode Nodo in DataXml.ChildNodes)
                    {
                        if (Nodo.LocalName == "row")
                        {
                            Fila = Nodo;
                            var Dato = new DatoFactura();

                            XmlNode CPTONRO = GetNamedItemCaseInsensitive(Fila.Attributes, "CPTONRO");
                            XmlNode CPTODESC = GetNamedItemCaseInsensitive(Fila.Attributes, "CPTODESC");
                            XmlNode CPTOVALOR = GetNamedItemCaseInsensitive(Fila.Attributes, "CPTOVALOR");

                            if (CPTONRO != null)
                            {
                                // Convert.ToInt32 throws on non-numeric text. An attribute that is
                                // absent leaves Numero at its default.
                                Dato.Numero = Convert.ToInt32(CPTONRO.Value);
                            }
                            if (CPTODESC != null)
                            {
                                Dato.Nombre = CPTODESC.Value;
                            }
                            if (CPTOVALOR != null)
                            {
                                // The concept value is kept as raw text, with no separator
                                // conversion.
                                Dato.Valor = CPTOVALOR.Value;
                            }

                            Factura.DatosFactura.Add(Dato);

                            Linea = "DatosLeidos";
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Classifies each expense row by its GSTIVA code. "E" goes to GastosExentos and adds to
        /// TotalExento. "S" goes to GastosGravados, with a priced copy in GastosGravadosConIVA. "N"
        /// goes to GastosNoGravados. A row with any other code or no code is read but added to no
        /// list.
        /// </summary>
        private void LeerGastosXML(string GastosXML, ref Factura Factura)
        {
            if (File.Exists(GastosXML))
            {
                Linea = "ExisteGastos";
                XmlDocument Documento = new XmlDocument();
                Documento.Load(GastosXML);
                XmlNode FacturaXml = Documento.SelectSingleNode("xml");
                XmlNode DataXml = null;

                foreach (XmlNode Nodo in FacturaXml.ChildNodes)
                {
                    if (Nodo.LocalName == "data")
                    {
                        DataXml = Nodo;
                    }
                }

                XmlNode Fila = null;
                if (DataXml != null)
                {
                    foreach (XmlNode Nodo in DataXml.ChildNodes)
                    {
                        if (Nodo.LocalName == "row")
                        {
                            Fila = Nodo;
                            var Gasto = new Gasto();

                            XmlNode GSTDESC = GetNamedItemCaseInsensitive(Fila.Attributes, "GSTDESC");
                            XmlNode GSTVALOR = GetNamedItemCaseInsensitive(Fila.Attributes, "GSTVALOR");
                            XmlNode GSTIVA = GetNamedItemCaseInsensitive(Fila.Attributes, "GSTIVA");
                            XmlNode GSTNRO = GetNamedItemCaseInsensitive(Fila.Attributes, "GSTNRO");
                            // The ID lookup matches an attribute named ID in any case and fills
                            // Gasto.id.
                            XmlNode ID = GetNamedItemCaseInsensitive(Fila.Attributes, "ID");

                            if (GSTDESC != null)
                            {
                                Gasto.Concepto = GSTDESC.Value;
                            }
                            if (ID != null)
                            {
                                Gasto.id = Convert.ToInt32(ID.Value);
                            }
                            // The same trimming used for advances applies here before conversion.
                            // For example, "80.125" keeps three digits, becomes "80,125", and
                            // Convert.ToDecimal then parses it with the current culture.
                            if (GSTVALOR != null)
                            {
                                string Valor = GSTVALOR.Value;
                                if (Valor.Contains("."))
                                {
                                    var Vals = Valor.Split('.');
                                    if (Vals[1].Length > 1)
                                    {
                                        if (Vals[1].Length > 2)
                                            Vals[1] = Vals[1].Substring(0, 3);
                                        else
                                            Vals[1] = Vals[1].Substring(0, 2);
                                    }
                                    string V = string.Format("{0},{1}", Vals[0], Vals[1]);
                                    Gasto.ValorConcepto = Convert.ToDecimal(V);
                                }
                                else
                                {
                                    // A value without a dot is converted as written, so any
                                    // thousands or decimal separator in it is read according to
                                    // the current culture.
                                    Gasto.ValorConcepto = Convert.ToDecimal(GSTVALOR.Value);
                                }
                            }
                            if (GSTNRO != null)
                            {
                                // Commas are removed before the integer parse. For example,
                                // "1,234" becomes 1234.
                                Gasto.Nro = Convert.ToInt32(GSTNRO.Value.Replace(",", ""));
                            }

                            // Starts as an empty string, so an expense without GSTIVA matches none
                            // of the three codes. The comparisons are exact, so a lowercase "e"
                            // also matches none.
                            string Iva = "";
                            if (GSTIVA != null)
                            {
                                Iva = GSTIVA.Value;
                            }

                            // The exempt case adds to the list and to TotalExento. Both totals
                            // accumulate across rows and add to whatever the Factura already held.
                            if (Iva == "E")
                            {
                                Factura.GastosExentos.Add(Gasto);

                                Gasto GastoEx = new Gasto();
                                GastoEx.Concepto = Gasto.Concepto;
                                GastoEx.ValorConcepto = Gasto.ValorConcepto;
                                
                                if (Factura.CondicionIVA.Trim().ToUpper() == "EXENTO")
                                {
                                    GastoEx.ValorConcepto= Gasto.ValorConcepto;
                                }

                                // For example, exempt rows of 50 and 30 raise TotalExento by 80.
                                Factura.TotalExento += GastoEx.ValorConcepto;
                            }
                            // "S" keeps the net expense in GastosGravados and stores a copy in
                            // GastosGravadosConIVA. The copy includes VAT unless the client is
                            // exempt or the voucher is of the B letter (B, NDB or NCB).
                            if (Iva == "S")
                            {
                                Factura.GastosGravados.Add(Gasto);
                                Gasto GastoConIVA = new Gasto();
                                GastoConIVA.Concepto = Gasto.Concepto;
                                GastoConIVA.ValorConcepto = Gasto.ValorConcepto;
                                
                                if (Factura.CondicionIVA.Trim().ToUpper() != "EXENTO" && !Factura.TipoFactura.Letra.EndsWith("B"))
                                {
                                    decimal Iva21 = 21;
                                    // 21 percent is added on top of the net value. For example, a
                                    // net of 100 gives 100 + 100 × 21 / 100 = 121, which is stored
                                    // in the copy and added to TotalGravadoConIVA. The original
                                    // Gasto keeps the net 100.
                                    GastoConIVA.ValorConcepto = Gasto.ValorConcepto + Gasto.ValorConcepto * Iva21 / 100;
                                }

                                Factura.GastosGravadosConIVA.Add(GastoConIVA);

                                Factura.TotalGravadoConIVA += GastoConIVA.ValorConcepto;
                            }
                            else if (Iva == "N")
                            {
                                // Non-taxed expenses go only to their list and change no total
                                // here.
                                Factura.GastosNoGravados.Add(Gasto);
                            }

                            Linea = "GastosLeidos";
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Fills the invoice header, totals and voucher type from the last row of the print file.
        /// The file must have at least one row, because Fila is dereferenced without a null check.
        /// LeerGastosXML depends on the CondicionIVA and TipoFactura values set here.
        /// </summary>
        private void LeerImpresionXML(string ImpresionXML, ref Factura Factura)
        {
            if (File.Exists(ImpresionXML))
            {
                Linea = "ExisteImpresion";
                XmlDocument Documento = new XmlDocument();
                Documento.Load(ImpresionXML);
                XmlNode FacturaXml = Documento.SelectSingleNode("xml");
                XmlNode DataXml = null;
                foreach (XmlNode Nodo in FacturaXml.ChildNodes)
                {
                    if (Nodo.LocalName == "data")
                    {
                        DataXml = Nodo;
                    }
                }

                XmlNode Fila = null;
                if (DataXml != null)
                {
                    foreach (XmlNode Nodo in DataXml.ChildNodes)
                    {
                        if (Nodo.LocalName == "row")
                        {
                            Fila = Nodo;
                        }
                    }
                }
                DateTime Fecha;

                // Each lookup ignores case. A missing attribute leaves the matching Factura field
                // as it was, except for the derived fields SubTotal, SaldoFavor and
                // TieneGravamenes, which are always assigned.
                XmlNode INTERNO = GetNamedItemCaseInsensitive(Fila.Attributes, "INTERNO");
                XmlNode CLICUIT = GetNamedItemCaseInsensitive(Fila.Attributes, "CLICUIT");
                XmlNode USRSNRCUIT = GetNamedItemCaseInsensitive(Fila.Attributes, "USRSNRCUIT");
                XmlNode NOMBRE_CLIENTE = GetNamedItemCaseInsensitive(Fila.Attributes, "NOMBRE_CLIENTE");
                XmlNode DOMICILIO = GetNamedItemCaseInsensitive(Fila.Attributes, "DOMICILIO");
                XmlNode LOCALIDAD = GetNamedItemCaseInsensitive(Fila.Attributes, "LOCALIDAD");
                XmlNode VENCIMIENTO_CAE = GetNamedItemCaseInsensitive(Fila.Attributes, "VENCIMIENTO_CAE");
                XmlNode CONDICIONIVA = GetNamedItemCaseInsensitive(Fila.Attributes, "CONDICIONIVA");
                XmlNode DOCUMENTO_NUMERO = GetNamedItemCaseInsensitive(Fila.Attributes, "DOCUMENTO_NUMERO");
                XmlNode DESCRIPCION = GetNamedItemCaseInsensitive(Fila.Attributes, "DESCRIPCION");
                XmlNode DOCUMENTO_FECHA = GetNamedItemCaseInsensitive(Fila.Attributes, "DOCUMENTO_FECHA");
                XmlNode NETO_GRAVADO_TOTAL = GetNamedItemCaseInsensitive(Fila.Attributes, "NETO_GRAVADO_TOTAL");
                XmlNode NETO_NO_GRAVADO_TOTAL = GetNamedItemCaseInsensitive(Fila.Attributes, "NETO_NO_GRAVADO_TOTAL");
                XmlNode GRAVAMENES_TOTAL = GetNamedItemCaseInsensitive(Fila.Attributes, "GRAVAMENES_TOTAL");
                XmlNode TOTAL_ANTICIPOS = GetNamedItemCaseInsensitive(Fila.Attributes, "TOTAL_ANTICIPOS");
                XmlNode IVA_TOTAL = GetNamedItemCaseInsensitive(Fila.Attributes, "IVA_TOTAL");
                XmlNode CODIGO_BARRAS = GetNamedItemCaseInsensitive(Fila.Attributes, "CODIGO_BARRAS");
                XmlNode CAE = GetNamedItemCaseInsensitive(Fila.Attributes, "CAE");
                XmlNode DOCUMENTO_TIPO_FACTURA = GetNamedItemCaseInsensitive(Fila.Attributes, "DOCUMENTO_TIPO_FACTURA");
                XmlNode SUMA_GRAVAMENES = GetNamedItemCaseInsensitive(Fila.Attributes, "SUMA_GRAVAMENES");
                XmlNode SUMARNOGRAVADOS = GetNamedItemCaseInsensitive(Fila.Attributes, "SUMARNOGRAVADOS");
                XmlNode FACTURA_TOTAL = GetNamedItemCaseInsensitive(Fila.Attributes, "FACTURA_TOTAL");
                XmlNode EXENTO_TOTAL = GetNamedItemCaseInsensitive(Fila.Attributes, "EXENTO_TOTAL");
                XmlNode MIPYME = GetNamedItemCaseInsensitive(Fila.Attributes, "MIPYME");
                XmlNode CBU = GetNamedItemCaseInsensitive(Fila.Attributes, "CBU");
                XmlNode IVA_PORCENTAJE = GetNamedItemCaseInsensitive(Fila.Attributes, "IVA_PORCENTAJE");
                XmlNode DOCUMENTO_TIPO = GetNamedItemCaseInsensitive(Fila.Attributes, "DOCUMENTO_TIPO");

                if (INTERNO != null)
                {
                    Factura.Interno = INTERNO.Value;
                }
                if (CLICUIT != null)
                {
                    Factura.CUITCliente = CLICUIT.Value;
                }
                if (USRSNRCUIT != null)
                {
                    Factura.CUITUsuario = USRSNRCUIT.Value;
                }
                if (NOMBRE_CLIENTE != null)
                {
                    Factura.NombreCliente = NOMBRE_CLIENTE.Value;
                }
                if (DOMICILIO != null)
                {
                    Factura.Domicilio = DOMICILIO.Value;
                }
                if (LOCALIDAD != null)
                {
                    Factura.Localidad = LOCALIDAD.Value;
                }
                if (CONDICIONIVA != null)
                {
                    Factura.CondicionIVA = CONDICIONIVA.Value;
                }
                if (DOCUMENTO_NUMERO != null)
                {
                    Factura.NroFactura = DOCUMENTO_NUMERO.Value;
                }
                if (DESCRIPCION != null)
                {
                    Factura.Descripcion = DESCRIPCION.Value;
                }
                // Only the exact value "S" sets true. Any other present value, including "s", sets
                // false, and an absent attribute leaves the field unchanged.
                if (SUMARNOGRAVADOS != null)
                {
                    if (SUMARNOGRAVADOS.Value == "S")
                    {
                        Factura.SumarNoGravados = true;
                    }
                    else
                    {
                        Factura.SumarNoGravados = false;
                    }
                }
                if (DOCUMENTO_FECHA != null)
                {
                    if (DateTime.TryParse(DOCUMENTO_FECHA.Value, out Fecha))
                    {
                        Factura.FechaFactura = string.Format("{0:dd/MM/yyyy}", Fecha);
                    }
                }
                // All the money fields below use the dot-to-comma swap and current-culture parse.
                // A malformed value makes decimal.Parse throw and stops the rest of the header
                // from being read.
                if (NETO_GRAVADO_TOTAL != null)
                {
                    Factura.TotalGravado = decimal.Parse(NETO_GRAVADO_TOTAL.Value.Replace(".", ","));
                }
                if (NETO_NO_GRAVADO_TOTAL != null)
                {
                    Factura.TotalNoGravado = decimal.Parse(NETO_NO_GRAVADO_TOTAL.Value.Replace(".", ","));
                }
                if (GRAVAMENES_TOTAL != null)
                {
                    Factura.TotalGravamenes = decimal.Parse(GRAVAMENES_TOTAL.Value.Replace(".", ","));
                }

                // Computed from whichever gravado and no-gravado totals the Factura holds at this
                // point. For example, 1000 and 200 give a SubTotal of 1200. The exempt total is
                // read later and is not included.
                Factura.SubTotal = Factura.TotalGravado + Factura.TotalNoGravado;

                // The total is logged before and after it is replaced, so the log shows both the
                // previous value and the one read from the file.
                if (FACTURA_TOTAL != null)
                {
                    Log.Add("Pre: " + Factura.Total.ToString());
                    Factura.Total = decimal.Parse(FACTURA_TOTAL.Value.Replace(".", ","));
                    Log.Add("Pos: " + Factura.Total.ToString());
                }
                if (EXENTO_TOTAL != null)
                {
                    Factura.Exento = decimal.Parse(EXENTO_TOTAL.Value.Replace(".", ","));
                }
                if (TOTAL_ANTICIPOS != null)
                {
                    Factura.Anticipo = decimal.Parse(TOTAL_ANTICIPOS.Value.Replace(".", ","));
                }
                if (IVA_TOTAL != null)
                {
                    Factura.TotalIVA = decimal.Parse(IVA_TOTAL.Value.Replace(".", ","));
                }

                // The advances total is subtracted from the invoice total. For example, 1500 less
                // 300 gives 1200. It uses the Total and Anticipo values held after the reads
                // above, whether or not those attributes were present.
                Factura.SaldoFavor = Factura.Total - Factura.Anticipo;

                if (CODIGO_BARRAS != null)
                {
                    Factura.CodigoBarra = CODIGO_BARRAS.Value;
                }
                if (CAE != null)
                {
                    Factura.CAE = CAE.Value;
                }
                if (VENCIMIENTO_CAE != null)
                {
                    if (DateTime.TryParse(VENCIMIENTO_CAE.Value, out Fecha))
                    {
                        Factura.VencimientoCAE = string.Format("{0:dd/MM/yyyy}", Fecha);
                    }
                }

                // Without MIPYME, "N" is passed, which selects the second branch of
                // ObtenerTipoFactura. Any MIPYME value other than "S" behaves the same way.
                if (DOCUMENTO_TIPO_FACTURA != null)
                {
                    if (MIPYME != null)
                        Factura.TipoFactura = ObtenerTipoFactura(MIPYME.Value, DOCUMENTO_TIPO_FACTURA.Value);
                    else
                        Factura.TipoFactura = ObtenerTipoFactura("N", DOCUMENTO_TIPO_FACTURA.Value);
                }

                // An absent attribute, or any value other than the exact "S", sets false.
                if (SUMA_GRAVAMENES != null && SUMA_GRAVAMENES.Value == "S")
                {
                    Factura.TieneGravamenes = true;
                }
                else
                {
                    Factura.TieneGravamenes = false;
                }

                // Only "S" sets miPyme to true. Any other value leaves it as it was and never
                // clears it.
                if (MIPYME != null)
                {
                    if (MIPYME.Value == "S")
                    {
                        Factura.miPyme = true;
                    }
                }

                if (CBU != null)
                {
                    Factura.cbu = CBU.Value;
                }

                if (IVA_PORCENTAJE != null)
                {
                    // Uses the same dot-to-comma swap. For example, "10.5" parses to 10.5 where
                    // the comma is the decimal separator.
                    Factura.IvaPorcentaje = decimal.Parse(IVA_PORCENTAJE.Value.Replace(".", ","));
                }
                if (DOCUMENTO_TIPO != null)
                {
                    // This writes into the TipoFactura object the Factura holds. short.Parse
                    // throws on text that is not a whole number within the short range.
                    Factura.TipoFactura.tipoDocRec = short.Parse(DOCUMENTO_TIPO.Value);
                }
                Linea = "ImpresionLeida";
            }
        }

        /// <summary>
        /// Finds an attribute by name, ignoring case, by comparing invariant-lowercased names. It
        /// returns the first match in collection order and null when nothing matches. For example,
        /// "cae" finds an attribute written CAE.
        /// </summary>
        public static XmlNode GetNamedItemCaseInsensitive(XmlAttributeCollection Attributes, string Name)
        {
            // A null or empty name returns null before the collection is touched.
            if (string.IsNullOrEmpty(Name)) return null;

            string nameLower = Name.ToLowerInvariant();
            foreach (XmlAttribute attr in Attributes)
            {
                // Because the comparison is on the qualified Name, a prefixed attribute such as
                // x:CAE does not match "CAE".
                if (attr.Name.ToLowerInvariant() == nameLower) return attr;
            }
            return null;
        }

        /// <summary>
        /// Maps a voucher code and the miPyme flag to a TipoFactura. Only "S" picks the first
        /// table, and any other value picks the second. Matching is case-sensitive, so "a" fits no
        /// case. For example, ("S", "NCA") gives Codigo 203 with VUESTRO, while ("N", "NCA") gives
        /// "03".
        /// </summary>
        public TipoFactura ObtenerTipoFactura(string miPyme, string ID)
        {
            // These defaults hold for any ID neither switch knows. For example, "X" returns Letra
            // "X", Nombre "Factura", NUESTRO and an unset Codigo.
            TipoFactura Tipo = new TipoFactura();
            Tipo.ID = ID;
            Tipo.Letra = ID;
            Tipo.Nombre = "Factura";
            Tipo.NuestroVuestroFavor = "NUESTRO";

            // The first table gives the three-digit codes in the 2xx range for A, B, C and their
            // note variants.
            if (miPyme == "S")
            {
                switch (ID)
                {
                    case "A":
                        {
                            Tipo.Letra = "A";
                            Tipo.Nombre = "Factura";
                            Tipo.Codigo = "201";
                            Tipo.NuestroVuestroFavor = "NUESTRO";
                            break;
                        }
                    case "B":
                        {
                            Tipo.Letra = "B";
                            Tipo.Nombre = "Factura";
                            Tipo.Codigo = "206";
                            Tipo.NuestroVuestroFavor = "NUESTRO";
                            break;
                        }
                    case "C":
                        {
                            Tipo.Letra = "C";
                            Tipo.Codigo = "211";
                            Tipo.Nombre = "Factura";
                            Tipo.NuestroVuestroFavor = "NUESTRO";
                            break;
                        }
                    case "NDA":
                        {
                            Tipo.Letra = "NDA";
                            Tipo.Nombre = "Nota de Debito";
                            Tipo.Codigo = "202";
                            Tipo.NuestroVuestroFavor = "NUESTRO";
                            break;
                        }
                    case "NDB":
                        {
                            Tipo.Letra = "NDB";
                            Tipo.Nombre = "Nota de Debito";
                            Tipo.Codigo = "207";
                            Tipo.NuestroVuestroFavor = "NUESTRO";
                            break;
                        }
                    case "NCA":
                        {
                            Tipo.Letra = "NCA";
                            Tipo.Nombre = "Nota de Credito";
                            Tipo.Codigo = "203";
                            Tipo.NuestroVuestroFavor = "VUESTRO";
                            break;
                        }
                    case "NCB":
                        {
                            Tipo.Letra = "NCB";
                            Tipo.Nombre = "Nota de Credito";
                            Tipo.Codigo = "208";
                            Tipo.NuestroVuestroFavor = "VUESTRO";
                            break;
                        }
                    case "NCC":
                        {
                            Tipo.Letra = "NCC";
                            Tipo.Nombre = "Nota de Credito";
                            // NCC is the one non-M code that gets the same value, "013", in both
                            // tables.
                            Tipo.Codigo = "013";
                            Tipo.NuestroVuestroFavor = "VUESTRO";
                            break;
                        }
                    // The M family gets the same codes in both branches: 051 for the invoice, 052
                    // for the debit note and 053 for the credit note.
                    case "M":
                        {
                            Tipo.Letra = "M";
                            Tipo.Nombre = "Factura";
                            Tipo.Codigo = "051";
                            break;
                        }
                    case "NCM":
                        {
                            Tipo.Letra = "NCM";
                            Tipo.Nombre = "Nota de Credito";
                            Tipo.Codigo = "053";
                            Tipo.NuestroVuestroFavor = "VUESTRO";
                            break;
                        }
                    case "NDM":
                        {
                            Tipo.Letra = "NDM";
                            Tipo.Nombre = "Nota de Debito";
                            Tipo.Codigo = "052";
                            break;
                        }
                }
            }
            else
            {
                // The second table gives the short codes "01" to "11" for A, B, C and their notes.
                // The M family and NCC match the first table.
                switch (ID)
                {
                    case "NCC":
                        {
                            Tipo.Letra = "NCC";
                            Tipo.Nombre = "Nota de Credito";
                            Tipo.Codigo = "013";
                            Tipo.NuestroVuestroFavor = "VUESTRO";
                            break;
                        }

                    case "A":
                        {
                            Tipo.Letra = "A";
                            Tipo.Nombre = "Factura";
                            Tipo.Codigo = "01";
                            Tipo.NuestroVuestroFavor = "NUESTRO";
                            break;
                        }
                    case "B":
                        {
                            Tipo.Letra = "B";
                            Tipo.Nombre = "Factura";
                            Tipo.Codigo = "06";
                            Tipo.NuestroVuestroFavor = "NUESTRO";
                            break;
                        }
                    case "C":
                        {
                            Tipo.Letra = "C";
                            Tipo.Codigo = "11";
                            Tipo.Nombre = "Factura";
                            Tipo.NuestroVuestroFavor = "NUESTRO";
                            break;
                        }
                    case "NDA":
                        {
                            Tipo.Letra = "NDA";
                            Tipo.Nombre = "Nota de Debito";
                            Tipo.Codigo = "02";
                            Tipo.NuestroVuestroFavor = "NUESTRO";
                            break;
                        }
                    case "NDB":
                        {
                            Tipo.Letra = "NDB";
                            Tipo.Nombre = "Nota de Debito";
                            Tipo.Codigo = "07";
                            Tipo.NuestroVuestroFavor = "NUESTRO";
                            break;
                        }
                    case "NCA":
                        {
                            Tipo.Letra = "NCA";
                            Tipo.Nombre = "Nota de Credito";
                            Tipo.Codigo = "03";
                            Tipo.NuestroVuestroFavor = "VUESTRO";
                            break;
                        }
                    case "NCB":
                        {
                            Tipo.Letra = "NCB";
                            Tipo.Nombre = "Nota de Credito";
                            Tipo.Codigo = "08";
                            Tipo.NuestroVuestroFavor = "VUESTRO";
                            break;
                        }
                    case "M":
                        {
                            Tipo.Letra = "M";
                            Tipo.Nombre = "Factura";
                            Tipo.Codigo = "051";
                            // M and NDM do not set NuestroVuestroFavor, so they keep the NUESTRO
                            // default. NCM sets VUESTRO.
                            break;
                        }
                    case "NCM":
                        {
                            Tipo.Letra = "NCM";
                            Tipo.Nombre = "Nota de Credito";
                            Tipo.Codigo = "053";
                            Tipo.NuestroVuestroFavor = "VUESTRO";
                            break;
                        }
                    case "NDM":
                        {
                            Tipo.Letra = "NDM";
                            Tipo.Nombre = "Nota de Debito";
                            Tipo.Codigo = "052";
                            break;
                        }
                }
            }
            // The same fields are filled in both tables, so callers can read Letra and Nombre for
            // any ID. Codigo is set only for recognised codes.
            return Tipo;
        }

        /// <summary>
        /// Forwards every argument unchanged to clsMail.EnviarMail. Between the body and the port
        /// it inserts two fixed false values that callers of this method cannot change.
        /// </summary>
        public void EnviarMail(string CorreoRemitente, string ContraseñaCorreoRemitente, string NombreRemitente, List<string> CorreoDestinatario,List<string> CorreoDestinatarioCopia, string Asunto, string Cuerpo, int Puerto, string Host, bool SSL, List<string> RutasArchivosAdjuntos)
        {
            clsMail Mail = new clsMail();
            Mail.EnviarMail(CorreoRemitente, ContraseñaCorreoRemitente, NombreRemitente, CorreoDestinatario,CorreoDestinatarioCopia, Asunto, Cuerpo, false, false, Puerto, Host, SSL, RutasArchivosAdjuntos);
        }
    }
}
