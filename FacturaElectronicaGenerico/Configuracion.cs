/*
 * Keeps the names of appSettings keys that control invoice layout and totals, and reads or writes
 * their values in the running executable's config file. A caller takes a key name from a Clave
 * property and passes it to ObtenerConfiguracion to get the stored string; flag values are stored
 * as "1" or "0" and turned into booleans by getTrueFalse and setTrueFalse. The Mostrar and Sumar
 * methods chain those steps for single flags. GuardarConfiguracion writes a value back to disk and
 * refreshes the cached section so later reads see it. A single shared instance holds the key
 * names, so reassigning a Clave property changes which setting every later lookup reads.
 */
using System.Configuration;
namespace FacturaElectronicaGenerico
{
    public class Configuracion
    {
        /// <summary>
        /// Null until Instancia is first read; after that it holds the one object every caller
        /// shares.
        /// </summary>
        private static Configuracion instancia;

        /// <summary>
        /// Creates the object on the first read and returns that same object on every later read,
        /// so Clave values set through it are seen by all callers.
        /// </summary>
        public static Configuracion Instancia
        {
            // No lock guards the null check.
            get
            {
                if (instancia == null)
                {
                    instancia = new Configuracion();
                }
                return instancia;
            }
        }


        /// <summary>
        /// Each field holds the name of an appSettings key, not the setting's value; the value is
        /// only read when the name is passed to ObtenerConfiguracion.
        /// </summary>
        private string _ClaveRutaLogo;
        private string _ClaveRazonSocial;
        private string _ClaveDomicilioComercial;
        private string _ClaveDatosContacto;
        private string _ClaveCondicionIVA;
        private string _ClaveCUIT;
        private string _ClaveIngresosBrutos;
        private string _ClaveFechaInicioActividades;
        private string _ClaveSoloMostrarLogo;
        private string _ClaveMargenes;
        private string _ClaveUbicacionDescripcion;
        private string _ClavePuntosValores;
        private string _ClaveLineaPuntosDetallesValores;
        private string _ClaveMostrarDatosFacturaSeparados;
        private string _ClaveCodigoRemito;
        private string _ClaveCaracterLineaDetalleValor;
        private string _ClaveTamañoLetraDetalle;
        private string _ClaveAlquiler;
        private string _ClaveMostrarTotalNoGravado;
        private string _ClaveMostrarTotalExento;
        private string _ClaveMostrarTotalGravado;

        private string _ClaveMostrarTotalIVA27;
        private string _ClaveMostrarTotalIVA21;
        private string _ClaveMostrarTotalIVA10;
        private string _ClaveMostrarTotal;
        private string _ClaveSubtotalGravadosTexto_A;
        private string _ClaveSubtotalGravadosTexto_B;
        private string _ClaveIVACuentaTerceros;
        private string _ClaveMostrarIVACuentaTerceros;
        private string _ClaveOrdenarGastosSegunOrdenDeCarga;
        private string _ClaveTextoNroRemitoFile;
        private string _ClaveTituloGastosNoGravados;
        private string _ClaveTipoHoja;
        private string _ClaveConceptosGravadosSeparados;
        private string _ClaveMostrarAnticipos;
        private string _ClaveMostrarGravamenes;

        private string _ClaveMostrarNoGravados;
        private string _ClaveMostrarGravados;
        private string _ClaveMostrarExentos;

        private string _ClaveInvertirConceptos;
        private string _ClaveMostrarNoGravadosEnDetalle;

        private string _ClaveMostrarSaldoRecibo;
        private string _ClaveSumarNoGravadosTotal;
        private string _ClaveSumarGravadosTotal;
        private string _ClaveSumarGravamenesCalculoAnticipos;
        private string _ClaveSumarGravamenesSoloDetalle;
        private string _ClaveSumarGastosExentos;
        private string _ClaveTextoImporteNetoB;
        private string _ClaveTextoImporteNetoA;
        private string _ClaveSubtotalNoGravadosTextoA;
        private string _ClaveSubtotalNoGravadosTextoB;
        private string _ClaveInvertirGravados;

        /// <summary>
        /// Private, so Instancia is the only way to get an object. It fills every key-name field
        /// with its default string, and these strings must match the keys in the config file
        /// exactly, including case.
        /// </summary>
        private Configuracion()
        {
            _ClaveRutaLogo = "RutaLogo";
            _ClaveRazonSocial = "RazonSocial";
            _ClaveDomicilioComercial = "DomicilioComercial";
            _ClaveDatosContacto = "DatosContacto";
            _ClaveCondicionIVA = "CondicionIVA";
            _ClaveCUIT = "CUIT";
            _ClaveIngresosBrutos = "IngresosBrutos";
            _ClaveFechaInicioActividades = "FechaInicioActividades";
            _ClaveSoloMostrarLogo = "SoloMostrarLogo";
            _ClaveMargenes = "Margenes";
            _ClaveUbicacionDescripcion = "UbicacionDescripcion";
            // The property is ClavePuntosValores but the key read from the config file is
            // "MostrarPuntosValores".
            _ClavePuntosValores = "MostrarPuntosValores";
            _ClaveLineaPuntosDetallesValores = "MostrarLineaPuntosDetallesValores";
            _ClaveMostrarDatosFacturaSeparados = "MostrarDatosFacturaSeparados";
            _ClaveCodigoRemito = "CodigoRemito";
            _ClaveCaracterLineaDetalleValor = "CaracterLineaDetalleValor"; 
            // The key contains "ñ", so the entry in the config file must use that same character
            // for the lookup to match.
            _ClaveTamañoLetraDetalle = "TamañoLetraDetalle";
            _ClaveMostrarTotalNoGravado = "MostrarTotalNoGravado";
            _ClaveMostrarTotalExento = "MostrarTotalExento";

            _ClaveMostrarTotalGravado = "MostrarTotalGravado";
            _ClaveMostrarTotalIVA27 = "MostrarTotalIVA27";
            _ClaveMostrarTotalIVA21 = "MostrarTotalIVA21";
            _ClaveMostrarTotalIVA10 = "MostrarTotalIVA10";
            _ClaveMostrarTotal = "MostrarTotal";
            _ClaveSubtotalGravadosTexto_A = "SubtotalGravadosTexto_A";
            _ClaveSubtotalGravadosTexto_B = "SubtotalGravadosTexto_B";

            _ClaveMostrarIVACuentaTerceros = "MostrarIVACuentaTerceros";
            _ClaveTextoNroRemitoFile = "TextoNroRemitoFile";
            _ClaveTituloGastosNoGravados = "TituloGastosNoGravados";
            _ClaveTipoHoja = "TipoHoja";
            _ClaveConceptosGravadosSeparados = "ConceptosGravadosSeparados";

            // The property is ClaveAlquiler (singular) but the key in the config file is
            // "Alquileres" (plural).
            _ClaveAlquiler = "Alquileres";
            _ClaveIVACuentaTerceros = "IVACuentaTerceros";
            _ClaveMostrarAnticipos = "MostrarAnticipos";
            _ClaveMostrarGravamenes = "MostrarGravamenes";
            _ClaveMostrarNoGravados = "MostrarNoGravados";
            _ClaveMostrarGravados = "MostrarGravados";
            _ClaveMostrarExentos = "MostrarExentos";

            _ClaveInvertirConceptos = "InvertirConceptos";
            _ClaveMostrarNoGravadosEnDetalle = "MostrarNoGravadosEnDetalle";
            _ClaveMostrarSaldoRecibo = "MostrarSaldoRecibo";
            _ClaveOrdenarGastosSegunOrdenDeCarga = "OrdenarGastosSegunOrdenDeCarga";
            _ClaveSumarNoGravadosTotal = "SumarNoGravadosTotal";
            _ClaveSumarGravadosTotal = "SumarGravadosTotal";
            _ClaveSumarGravamenesCalculoAnticipos = "SumarGravamenesCalculoAnticipos";
            _ClaveSumarGravamenesSoloDetalle = "SumarGravamenesSoloDetalle";
            _ClaveSumarGastosExentos = "SumarGastosExentos";
            _ClaveTextoImporteNetoB = "TextoImporteNetoB";
            _ClaveTextoImporteNetoA = "TextoImporteNetoA";

            // The A variant reads the key "SubtotalNoGravadosTexto" with no suffix, while the B
            // variant on the next line reads "SubtotalNoGravadosTextoB".
            _ClaveSubtotalNoGravadosTextoA = "SubtotalNoGravadosTexto";
            _ClaveSubtotalNoGravadosTextoB = "SubtotalNoGravadosTextoB";
            // ClaveInvertirGravados maps to the bare key "Invertir", which is separate from the
            // "InvertirConceptos" key set above.
            _ClaveInvertirGravados = "Invertir";

        }

        /// <summary>
        /// Each property has a setter. Assigning one on the shared instance points every later
        /// lookup for that setting at a different key, until the process restarts and the
        /// constructor defaults return.
        /// </summary>
        public string ClaveRutaLogo { get => _ClaveRutaLogo; set => _ClaveRutaLogo = value; }
        public string ClaveRazonSocial { get => _ClaveRazonSocial; set => _ClaveRazonSocial = value; }
        public string ClaveDomicilioComercial { get => _ClaveDomicilioComercial; set => _ClaveDomicilioComercial = value; }
        public string ClaveDatosContacto { get => _ClaveDatosContacto; set => _ClaveDatosContacto = value; }
        public string ClaveCondicionIVA { get => _ClaveCondicionIVA; set => _ClaveCondicionIVA = value; }
        public string ClaveCUIT { get => _ClaveCUIT; set => _ClaveCUIT = value; }
        public string ClaveIngresosBrutos { get => _ClaveIngresosBrutos; set => _ClaveIngresosBrutos = value; }
        public string ClaveFechaInicioActividades { get => _ClaveFechaInicioActividades; set => _ClaveFechaInicioActividades = value; }
        public string ClaveSoloMostrarLogo { get => _ClaveSoloMostrarLogo; set => _ClaveSoloMostrarLogo = value; }
        public string ClaveMargenes { get => _ClaveMargenes; set => _ClaveMargenes = value; }
        public string ClaveUbicacionDescripcion { get => _ClaveUbicacionDescripcion; set => _ClaveUbicacionDescripcion = value; }
        public string ClavePuntosValores { get => _ClavePuntosValores; set => _ClavePuntosValores = value; }
        public string ClaveLineaPuntosDetallesValores { get => _ClaveLineaPuntosDetallesValores; set => _ClaveLineaPuntosDetallesValores = value; }
        public string ClaveMostrarDatosFacturaSeparados { get => _ClaveMostrarDatosFacturaSeparados; set => _ClaveMostrarDatosFacturaSeparados = value; }
        public string ClaveCodigoRemito { get => _ClaveCodigoRemito; set => _ClaveCodigoRemito = value; }
        public string ClaveCaracterLineaDetalleValor { get => _ClaveCaracterLineaDetalleValor; set => _ClaveCaracterLineaDetalleValor = value; }
        public string ClaveTamañoLetraDetalle { get => _ClaveTamañoLetraDetalle; set => _ClaveTamañoLetraDetalle = value; }
        public string ClaveAlquiler { get => _ClaveAlquiler; set => _ClaveAlquiler = value; }
        public string ClaveMostrarTotalNoGravado { get => _ClaveMostrarTotalNoGravado; set => _ClaveMostrarTotalNoGravado = value; }
        public string ClaveMostrarTotalExento { get => _ClaveMostrarTotalExento; set => _ClaveMostrarTotalExento = value; }
        public string ClaveMostrarTotalGravado { get => _ClaveMostrarTotalGravado; set => _ClaveMostrarTotalGravado = value; }
        public string ClaveMostrarTotalIVA27 { get => _ClaveMostrarTotalIVA27; set => _ClaveMostrarTotalIVA27 = value; }
        public string ClaveMostrarTotalIVA21 { get => _ClaveMostrarTotalIVA21; set => _ClaveMostrarTotalIVA21 = value; }
        public string ClaveMostrarTotalIVA10 { get => _ClaveMostrarTotalIVA10; set => _ClaveMostrarTotalIVA10 = value; }
        public string ClaveMostrarTotal { get => _ClaveMostrarTotal; set => _ClaveMostrarTotal = value; }
        public string ClaveSubtotalGravadosTexto_A { get => _ClaveSubtotalGravadosTexto_A; set => _ClaveSubtotalGravadosTexto_A = value; }
        public string ClaveSubtotalGravadosTexto_B { get => _ClaveSubtotalGravadosTexto_B; set => _ClaveSubtotalGravadosTexto_B = value; }
        public string ClaveIVACuentaTerceros { get => _ClaveIVACuentaTerceros; set => _ClaveIVACuentaTerceros = value; }
        public string ClaveMostrarIVACuentaTerceros { get => _ClaveMostrarIVACuentaTerceros; set => _ClaveMostrarIVACuentaTerceros = value; }
        public string ClaveOrdenarGastosSegunOrdenDeCarga { get => _ClaveOrdenarGastosSegunOrdenDeCarga; set => _ClaveOrdenarGastosSegunOrdenDeCarga = value; }
        public string ClaveTextoNroRemitoFile { get => _ClaveTextoNroRemitoFile; set => _ClaveTextoNroRemitoFile = value; }
        public string ClaveTituloGastosNoGravados { get => _ClaveTituloGastosNoGravados; set => _ClaveTituloGastosNoGravados = value; }
        public string ClaveTipoHoja { get => _ClaveTipoHoja; set => _ClaveTipoHoja = value; }
        public string ClaveConceptosGravadosSeparados { get => _ClaveConceptosGravadosSeparados; set => _ClaveConceptosGravadosSeparados = value; }
        public string ClaveMostrarAnticipos { get => _ClaveMostrarAnticipos; set => _ClaveMostrarAnticipos = value; }
        public string ClaveMostrarGravamenes { get => _ClaveMostrarGravamenes; set => _ClaveMostrarGravamenes = value; }
        public string ClaveMostrarNoGravados { get => _ClaveMostrarNoGravados; set => _ClaveMostrarNoGravados = value; }
        public string ClaveMostrarGravados { get => _ClaveMostrarGravados; set => _ClaveMostrarGravados = value; }
        public string ClaveMostrarExentos { get => _ClaveMostrarExentos; set => _ClaveMostrarExentos = value; }
        public string ClaveInvertirConceptos { get => _ClaveInvertirConceptos; set => _ClaveInvertirConceptos = value; }
        public string ClaveMostrarNoGravadosEnDetalle { get => _ClaveMostrarNoGravadosEnDetalle; set => _ClaveMostrarNoGravadosEnDetalle = value; }
        public string ClaveMostrarSaldoRecibo { get => _ClaveMostrarSaldoRecibo; set => _ClaveMostrarSaldoRecibo = value; }

        public string ClaveSumarNoGravadosTotal { get => _ClaveSumarNoGravadosTotal; set => _ClaveSumarNoGravadosTotal = value; }
        public string ClaveSumarGravadosTotal { get => _ClaveSumarGravadosTotal; set => _ClaveSumarGravadosTotal = value; }
        public string ClaveSumarGravamenesCalculoAnticipos { get => _ClaveSumarGravamenesCalculoAnticipos; set => _ClaveSumarGravamenesCalculoAnticipos = value; }
        public string ClaveSumarGravamenesSoloDetalle { get => _ClaveSumarGravamenesSoloDetalle; set => _ClaveSumarGravamenesSoloDetalle = value; }
        public string ClaveSumarGastosExentos { get => _ClaveSumarGastosExentos; set => _ClaveSumarGastosExentos = value; }
        public string ClaveTextoImporteNetoB { get => _ClaveTextoImporteNetoB; set => _ClaveTextoImporteNetoB = value; }
        public string ClaveTextoImporteNetoA { get => _ClaveTextoImporteNetoA; set => _ClaveTextoImporteNetoA = value; }

        public string ClaveSubtotalNoGravadosTextoA { get => _ClaveSubtotalNoGravadosTextoA; set => _ClaveSubtotalNoGravadosTextoA = value; }
        public string ClaveSubtotalNoGravadosTextoB { get => _ClaveSubtotalNoGravadosTextoB; set => _ClaveSubtotalNoGravadosTextoB = value; }
        public string ClaveInvertirGravados { get => _ClaveInvertirGravados; set => _ClaveInvertirGravados = value; }

        /// <summary>
        /// Writes Valor under Clave in the executable's own config file.
        /// ConfigurationUserLevel.None means the application-level file, not a per-user one.
        /// </summary>
        public void GuardarConfiguracion(string Clave, string Valor)
        {
            System.Configuration.Configuration configuracionApp =
            ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None);
            KeyValueConfigurationCollection configuracion =
           configuracionApp.AppSettings.Settings;
            // The collection indexer returns null for a key that is not in the file, so Clave must
            // already exist there; this method only changes existing entries and never adds new
            // ones.
            configuracion[Clave].Value = Valor;
            // Modified mode writes only the entries that changed back to the file on disk.
            configuracionApp.Save(ConfigurationSaveMode.Modified);
            // ConfigurationManager caches appSettings. Without this refresh, ObtenerConfiguracion
            // would keep returning the old value until restart, even though the file has the new
            // one.
            ConfigurationManager.RefreshSection(configuracionApp.AppSettings.SectionInformation.Name);

        }

        /// <summary>
        /// Returns the raw string stored under the key name Clave. Flag values still need
        /// getTrueFalse to become booleans.
        /// </summary>
        public string ObtenerConfiguracion(string Clave)
        {

            // AppSettings[Clave] is null when the key is absent, so calling ToString throws
            // instead of returning an empty value; every key read this way must be present in the
            // config file.
            return ConfigurationManager.AppSettings[Clave].ToString();


        }


        /// <summary>
        /// Only the exact string "1" gives true. For example, "1" gives true, while "0", "true", "
        /// 1", "" and null all give false; null does not throw, because == compares strings by
        /// value.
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
        /// The inverse of getTrueFalse. Saving setTrueFalse(true) stores "1", which getTrueFalse
        /// reads back as true, so a flag written this way always round-trips.
        /// </summary>
        public string setTrueFalse(bool Valor)
        {
            if (Valor)
            {
                return "1";
            }
            else
            {
                return "0";
            }
        }


        /// <summary>
        /// Reads the "MostrarSaldoRecibo" flag. The chain is key name, then raw string from config,
        /// then boolean. The calls go through the shared Instancia rather than this, which is the
        /// same object because the constructor is private.
        /// </summary>
        public bool MostrarSaldoRecibo()
        {

            // A missing key throws from ObtenerConfiguracion instead of falling through to false;
            // any value other than "1" returns false.
            if (Instancia.getTrueFalse(Instancia.ObtenerConfiguracion(Instancia.ClaveMostrarSaldoRecibo)))
            {
                return true;
            }
            else
            {
                return false;
            }

        }

        /// <summary>
        /// Reads the "MostrarGravamenes" flag by the same steps as MostrarSaldoRecibo: true only
        /// when the stored value is exactly "1".
        /// </summary>
        public bool MostrarGravamenes()
        {

            if (Instancia.getTrueFalse(Instancia.ObtenerConfiguracion(Instancia.ClaveMostrarGravamenes)))
            {
                return true;
            }
            else
            {
                return false;
            }


        }


        /// <summary>
        /// Reads the "MostrarNoGravadosEnDetalle" flag. This is a separate key from the plain
        /// "MostrarNoGravados" flag read by MostrarNoGravados, so each is set on its own.
        /// </summary>
        public bool MostrarNoGravadosEnDetalle()
        {

            if (Instancia.getTrueFalse(Instancia.ObtenerConfiguracion(Instancia.ClaveMostrarNoGravadosEnDetalle)))
            {
                return true;
            }
            else
            {
                return false;
            }


        }

        /// <summary>
        /// Reads the "MostrarNoGravados" flag. It throws if the key is absent, and returns false
        /// for any stored value other than "1".
        /// </summary>
        public bool MostrarNoGravados()
        {

            if (Instancia.getTrueFalse(Instancia.ObtenerConfiguracion(Instancia.ClaveMostrarNoGravados)))
            {
                return true;
            }
            else
            {
                return false;
            }

        }

        /// <summary>
        /// Reads the "MostrarGravados" flag by the same key, then string, then boolean chain as the
        /// other Mostrar methods.
        /// </summary>
        public bool MostrarGravados()
        {

            if (Instancia.getTrueFalse(Instancia.ObtenerConfiguracion(Instancia.ClaveMostrarGravados)))
            {
                return true;
            }
            else
            {
                return false;
            }

        }

        /// <summary>
        /// Reads the "MostrarExentos" flag. This is a separate key from "MostrarTotalExento", which
        /// no method here reads directly.
        /// </summary>
        public bool MostrarExentos()
        {

            if (Instancia.getTrueFalse(Instancia.ObtenerConfiguracion(Instancia.ClaveMostrarExentos)))
            {
                return true;
            }
            else
            {
                return false;
            }

        }
        /// <summary>
        /// The method is named SumarNoGravados but reads the key "SumarNoGravadosTotal" through
        /// ClaveSumarNoGravadosTotal. Changing that property changes which entry this method
        /// checks.
        /// </summary>
        public bool SumarNoGravados()
        {

            if (Instancia.getTrueFalse(Instancia.ObtenerConfiguracion(Instancia.ClaveSumarNoGravadosTotal)))
            {
                return true;
            }
            else
            {
                return false;
            }

        }

        /// <summary>
        /// Reads the key "SumarGravadosTotal" through ClaveSumarGravadosTotal. It returns true only
        /// when the stored value is exactly "1", and throws if the key is absent.
        /// </summary>
        public bool SumarGravados()
        {

            if (Instancia.getTrueFalse(Instancia.ObtenerConfiguracion(Instancia.ClaveSumarGravadosTotal)))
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
