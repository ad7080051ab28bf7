/*
 * Reads and writes application settings kept in the executable's appSettings section. A single
 * lazily created instance holds the names of the setting keys as string properties. Callers pass
 * one of those names to ObtenerConfiguracion to read a value, or to GuardarConfiguracion to write
 * it back to the config file. Boolean flags are stored as the strings "1" and "0" and converted
 * with getTrueFalse and setTrueFalse. The Mostrar and Sumar helpers combine the read and the
 * conversion for one fixed key each.
 */
using System.Configuration;

namespace FacturaElectronicaCaltalin
{
    public class Configuracion
    {
        /// <summary>
        /// Backing field for the shared instance; it stays null until Instancia is first read, and
        /// is reused after that.
        /// </summary>
        private static Configuracion instancia;

        public static Configuracion Instancia
        {
            get
            {
                // The instance is created on first access, so the key names exist only once
                // something asks for the configuration.
                if (instancia == null)
                {
                    instancia = new Configuracion();
                }
                return instancia;
            }
        }

        /// <summary>
        /// Private so that instances come only through Instancia. Each key property gets the
        /// literal name of its appSettings entry, and the config file must contain exactly these
        /// names. Some stored names differ from their property names: ClavePuntosValores maps to
        /// "MostrarPuntosValores", ClaveAlquiler to "Alquileres", ClaveSubtotalNoGravadosTextoA to
        /// "SubtotalNoGravadosTexto", ClaveInvertirGravados to "Invertir" and ClaveNumeroRendicion
        /// to "RendicionNumero".
        /// </summary>
        private Configuracion()
        {
            ClaveRutaLogo = "RutaLogo";
            ClaveRazonSocial = "RazonSocial";
            ClaveDomicilioComercial = "DomicilioComercial";
            ClaveDatosContacto = "DatosContacto";
            ClaveCondicionIVA = "CondicionIVA";
            ClaveCUIT = "CUIT";
            ClaveIngresosBrutos = "IngresosBrutos";
            ClaveFechaInicioActividades = "FechaInicioActividades";
            ClaveSoloMostrarLogo = "SoloMostrarLogo";
            ClaveMargenes = "Margenes";
            ClaveUbicacionDescripcion = "UbicacionDescripcion";
            ClavePuntosValores = "MostrarPuntosValores";
            ClaveLineaPuntosDetallesValores = "MostrarLineaPuntosDetallesValores";
            ClaveMostrarDatosFacturaSeparados = "MostrarDatosFacturaSeparados";
            ClaveCodigoRemito = "CodigoRemito";
            ClaveCaracterLineaDetalleValor = "CaracterLineaDetalleValor";
            ClaveTamañoLetraDetalle = "TamañoLetraDetalle";
            ClaveMostrarTotalNoGravado = "MostrarTotalNoGravado";
            ClaveMostrarTotalExento = "MostrarTotalExento";
            ClaveMostrarTotalGravado = "MostrarTotalGravado";
            ClaveMostrarTotalIVA27 = "MostrarTotalIVA27";
            ClaveMostrarTotalIVA21 = "MostrarTotalIVA21";
            ClaveMostrarTotalIVA10 = "MostrarTotalIVA10";
            ClaveMostrarTotal = "MostrarTotal";
            ClaveSubtotalGravadosTexto_A = "SubtotalGravadosTexto_A";
            ClaveSubtotalGravadosTexto_B = "SubtotalGravadosTexto_B";
            ClaveMostrarIVACuentaTerceros = "MostrarIVACuentaTerceros";
            ClaveTextoNroRemitoFile = "TextoNroRemitoFile";
            ClaveTituloGastosNoGravados = "TituloGastosNoGravados";
            ClaveTipoHoja = "TipoHoja";
            ClaveConceptosGravadosSeparados = "ConceptosGravadosSeparados";
            ClaveAlquiler = "Alquileres";
            ClaveIVACuentaTerceros = "IVACuentaTerceros";
            ClaveMostrarAnticipos = "MostrarAnticipos";
            ClaveMostrarGravamenes = "MostrarGravamenes";
            ClaveMostrarNoGravados = "MostrarNoGravados";
            ClaveMostrarGravados = "MostrarGravados";
            ClaveMostrarExentos = "MostrarExentos";
            ClaveInvertirConceptos = "InvertirConceptos";
            ClaveMostrarNoGravadosEnDetalle = "MostrarNoGravadosEnDetalle";
            ClaveMostrarNoGravadosRendiciones = "MostrarNoGravadosRendiciones";
            ClaveMostrarSaldoRecibo = "MostrarSaldoRecibo";
            ClaveOrdenarGastosSegunOrdenDeCarga = "OrdenarGastosSegunOrdenDeCarga";
            ClaveMostrarCAE = "MostrarCAE";
            ClaveSumarNoGravadosTotal = "SumarNoGravadosTotal";
            ClaveSumarGravadosTotal = "SumarGravadosTotal";
            ClaveSumarGravamenesCalculoAnticipos = "SumarGravamenesCalculoAnticipos";
            ClaveSumarGravamenesSoloDetalle = "SumarGravamenesSoloDetalle";
            ClaveSumarGastosExentos = "SumarGastosExentos";
            ClaveSumarGravamenesAImporteTotal = "SumarGravamenesAImporteTotal";
            ClaveTextoImporteNetoB = "TextoImporteNetoB";
            ClaveTextoImporteNetoA = "TextoImporteNetoA";
            ClaveSubtotalNoGravadosTextoA = "SubtotalNoGravadosTexto";
            ClaveSubtotalNoGravadosTextoB = "SubtotalNoGravadosTextoB";
            ClaveInvertirGravados = "Invertir";
            ClaveUtilizarAdobe = "UtilizarAdobe";
            ClaveProcesoAdobe = "ProcesoAdobe";
            ClaveFormaPago = "FormaPago";
            ClaveNumeroRendicion = "RendicionNumero";
            ClaveActivarNumeroRendicion = "ActivarRendicionNumero";
            ClaveSepararDatosDeGastos = "SepararDatosDeGastos";
            ClaveInvertirGravadosNoGravados = "InvertirGravadosNoGravados";
        }

        /// <summary>
        /// The key-name properties have public setters. Changing one redirects every later read or
        /// write made through the shared instance for the rest of the process.
        /// </summary>
        public string ClaveNumeroRendicion { get; set; }
        public string ClaveActivarNumeroRendicion { get; set; }
        public string ClaveFormaPago { get; set; }
        public string ClaveUtilizarAdobe { get; set; }
        public string ClaveProcesoAdobe { get; set; }
        public string ClaveRutaLogo { get; set; }
        public string ClaveRazonSocial { get; set; }
        public string ClaveDomicilioComercial { get; set; }
        public string ClaveDatosContacto { get; set; }
        public string ClaveCondicionIVA { get; set; }
        public string ClaveCUIT { get; set; }
        public string ClaveIngresosBrutos { get; set; }
        public string ClaveFechaInicioActividades { get; set; }
        public string ClaveSoloMostrarLogo { get; set; }
        public string ClaveMargenes { get; set; }
        public string ClaveUbicacionDescripcion { get; set; }
        public string ClavePuntosValores { get; set; }
        public string ClaveLineaPuntosDetallesValores { get; set; }
        public string ClaveMostrarDatosFacturaSeparados { get; set; }
        public string ClaveCodigoRemito { get; set; }
        public string ClaveCaracterLineaDetalleValor { get; set; }
        public string ClaveTamañoLetraDetalle { get; set; }
        public string ClaveAlquiler { get; set; }
        public string ClaveMostrarTotalNoGravado { get; set; }
        public string ClaveMostrarTotalExento { get; set; }
        public string ClaveMostrarTotalGravado { get; set; }
        public string ClaveMostrarTotalIVA27 { get; set; }
        public string ClaveMostrarTotalIVA21 { get; set; }
        public string ClaveMostrarTotalIVA10 { get; set; }
        public string ClaveMostrarTotal { get; set; }
        public string ClaveSubtotalGravadosTexto_A { get; set; }
        public string ClaveSubtotalGravadosTexto_B { get; set; }
        public string ClaveIVACuentaTerceros { get; set; }
        public string ClaveMostrarIVACuentaTerceros { get; set; }
        public string ClaveOrdenarGastosSegunOrdenDeCarga { get; set; }
        public string ClaveTextoNroRemitoFile { get; set; }
        public string ClaveTituloGastosNoGravados { get; set; }
        public string ClaveTipoHoja { get; set; }
        public string ClaveConceptosGravadosSeparados { get; set; }
        public string ClaveMostrarAnticipos { get; set; }
        public string ClaveMostrarGravamenes { get; set; }
        public string ClaveMostrarNoGravados { get; set; }
        public string ClaveMostrarGravados { get; set; }
        public string ClaveMostrarExentos { get; set; }
        public string ClaveInvertirConceptos { get; set; }
        public string ClaveMostrarNoGravadosEnDetalle { get; set; }
        public string ClaveMostrarNoGravadosRendiciones { get; set; }
        public string ClaveMostrarSaldoRecibo { get; set; }
        public string ClaveMostrarCAE { get; set; }
        public string ClaveSumarNoGravadosTotal { get; set; }
        public string ClaveSumarGravadosTotal { get; set; }
        public string ClaveSumarGravamenesCalculoAnticipos { get; set; }
        public string ClaveSumarGravamenesSoloDetalle { get; set; }
        public string ClaveSumarGastosExentos { get; set; }
        public string ClaveTextoImporteNetoB { get; set; }
        public string ClaveTextoImporteNetoA { get; set; }
        public string ClaveSubtotalNoGravadosTextoA { get; set; }
        public string ClaveSubtotalNoGravadosTextoB { get; set; }
        public string ClaveInvertirGravados { get; set; }
        public string ClaveSumarGravamenesAImporteTotal { get; set; }
        public string ClaveSepararDatosDeGastos { get; set; }
        public string ClaveInvertirGravadosNoGravados { get; set; }

        /// <summary>
        /// Updates one setting in the executable's own config file rather than a per-user file. It
        /// then saves the file and reloads the section so that later reads see the new value.
        /// </summary>
        public void GuardarConfiguracion(string Clave, string Valor)
        {
            System.Configuration.Configuration oConfig = System.Configuration.ConfigurationManager.OpenExeConfiguration(System.Configuration.ConfigurationUserLevel.None);
            KeyValueConfigurationCollection oAppSetting = oConfig.AppSettings.Settings;
            // The indexer returns null for a key that is not in the file, so .Value then throws
            // NullReferenceException. This method only updates entries that already exist and
            // never adds new ones.
            oAppSetting[Clave].Value = Valor; 
            // Modified mode writes only the settings that were changed, not the whole
            // configuration.
            oConfig.Save(System.Configuration.ConfigurationSaveMode.Modified);
            // ConfigurationManager caches the appSettings section. Without this refresh,
            // ObtenerConfiguracion would keep returning the old value until the application
            // restarts.
            System.Configuration.ConfigurationManager.RefreshSection(oConfig.AppSettings.SectionInformation.Name);
        }
        /// <summary>
        /// Returns the raw string for the key. When the key is absent, AppSettings yields null and
        /// ToString throws NullReferenceException, so callers need the key to exist in the file.
        /// </summary>
        public string ObtenerConfiguracion(string Clave)
            {
            return System.Configuration.ConfigurationManager.AppSettings[Clave].ToString();
        }
        /// <summary>
        /// Same lookup as ObtenerConfiguracion, but an absent key gives an empty string instead of
        /// an exception.
        /// </summary>
        public string ObtenerConfiguracionAppVersion(string Clave)
        {
            var Valor = System.Configuration.ConfigurationManager.AppSettings[Clave];
            return Valor != null ? Valor.ToString() : string.Empty;
        }
        /// <summary>
        /// Only the exact string "1" counts as true. "0", "true", " 1", an empty string and null
        /// all give false.
        /// </summary>
        public bool getTrueFalse(string Valor)
        {
            if (Valor == "1")
            {
                return true;
            }
            else
            {
                return false;
            }
        }

        /// <summary>
        /// Inverse of getTrueFalse. Saving GuardarConfiguracion(key, setTrueFalse(b)) and reading
        /// it back through getTrueFalse returns the same b.
        /// </summary>
        public string setTrueFalse(bool Valor)
        {
            if (Valor == true)
            {
                return "1";
            }
            else
            {
                return "0";
            }
        }
        /// <summary>
        /// Reads the flag through Configuracion.Instancia rather than this; because only one
        /// instance exists, both refer to the same object. A missing key throws from
        /// ObtenerConfiguracion instead of returning false.
        /// </summary>
        public bool MostrarSaldoRecibo()
        {
            if (Configuracion.Instancia.getTrueFalse(Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveMostrarSaldoRecibo)))
            {
                return true;
            }
            else
            {
                return false;
            }
        }
        /// <summary>
        /// Same pattern as MostrarSaldoRecibo, for the key stored as "MostrarGravamenes". Any value
        /// other than "1" returns false.
        /// </summary>
        public bool MostrarGravamenes()
        {
            if (Configuracion.Instancia.getTrueFalse(Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveMostrarGravamenes)))
            {
                return true;
            }
            else
            {
                return false;
            }
        }

        /// <summary>
        /// Reads the "MostrarNoGravadosEnDetalle" flag; a missing key throws rather than defaulting
        /// to false.
        /// </summary>
        public bool MostrarNoGravadosEnDetalle()
        {
            if (Configuracion.Instancia.getTrueFalse(Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveMostrarNoGravadosEnDetalle)))
            {
                return true;
            }
            else
            {
                return false;
            }
        }
        /// <summary>
        /// Reads the "MostrarNoGravados" flag, which is a separate key from the detail-level flag
        /// above.
        /// </summary>
        public bool MostrarNoGravados()
        {
            if (Configuracion.Instancia.getTrueFalse(Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveMostrarNoGravados)))
            {
                return true;
            }
            else
            {
                return false;
            }
        }
        /// <summary>
        /// Reads the "MostrarGravados" flag through the same read-then-convert path.
        /// </summary>
        public bool MostrarGravados()
        {
            if (Configuracion.Instancia.getTrueFalse(Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveMostrarGravados)))
            {
                return true;
            }
            else
            {
                return false;
            }
        }
        /// <summary>
        /// Reads the "MostrarExentos" flag; for example, a stored value of "1" returns true and "0"
        /// returns false.
        /// </summary>
        public bool MostrarExentos()
        {
            if (Configuracion.Instancia.getTrueFalse(Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveMostrarExentos)))
            {
                return true;
            }
            else
            {
                return false;
            }
        }

        /// <summary>
        /// The key read here is "SumarNoGravadosTotal", whose name differs from this method's name.
        /// </summary>
        public bool SumarNoGravados()
        {
            if (Configuracion.Instancia.getTrueFalse(Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveSumarNoGravadosTotal)))
            {
                return true;
            }
            else
            {
                return false;
            }
        }
        /// <summary>
        /// The key read here is "SumarGravadosTotal"; a missing entry throws from
        /// ObtenerConfiguracion.
        /// </summary>
        public bool SumarGravados()
        {
            if (Configuracion.Instancia.getTrueFalse(Configuracion.Instancia.ObtenerConfiguracion(Configuracion.Instancia.ClaveSumarGravadosTotal)))
            {
                return true;
            }
            else
            {
                return false;
            }
        }

    }
}
