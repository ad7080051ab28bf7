/*
 * Spells a decimal amount as Spanish words for the whole part, plus the cents as a two-digit
 * fraction. Convert splits the amount, and Letras breaks the whole part into millions, thousands
 * and the rest. Centenar writes each group of up to three digits from the three word tables, and
 * Apocope shortens the words that come before "mil" and "millones". A single shared instance is
 * reached through getInstancia.
 */
using System;

namespace FacturaElectronica
{
    /// <summary>
    /// Writes amounts in Spanish words, as an invoice prints them under "Son Pesos".
    /// </summary>
    public class Utils
    {
        private Utils() { }

        #region Singleton
        static Utils Instancia;
        /// <summary>
        /// The instance is created on the first read and reused afterwards, and the private
        /// constructor leaves this as the only way to get one.
        /// </summary>
        public static Utils getInstancia
        {
            get
            {
                if (Instancia == null)
                {
                    Instancia = new Utils();
                }
                return Instancia;
            }
        }
        #endregion

        /// <summary>
        /// Indexes 0 to 29, because Spanish writes every number up to twenty-nine as one word.
        /// Index 0 is empty so a zero group adds nothing.
        /// </summary>
        static readonly string[] Unidades = { "", "uno", "dos", "tres", "cuatro", "cinco", "seis", "siete", "ocho", "nueve", "diez",
            "once", "doce", "trece", "catorce", "quince", "dieciséis", "diecisiete", "dieciocho", "diecinueve", "veinte",
            "veintiuno", "veintidós", "veintitrés", "veinticuatro", "veinticinco", "veintiséis", "veintisiete", "veintiocho", "veintinueve" };
        /// <summary>
        /// Read only for 30 to 99, so the first three entries are never used.
        /// </summary>
        static readonly string[] Decenas = { "", "", "", "treinta", "cuarenta", "cincuenta", "sesenta", "setenta", "ochenta", "noventa" };
        static readonly string[] Centenas = { "", "ciento", "doscientos", "trescientos", "cuatrocientos", "quinientos", "seiscientos", "setecientos", "ochocientos", "novecientos" };

        /// <summary>
        /// The whole part in words, then the cents as NN/100: 1210.50 gives "mil doscientos diez con
        /// 50/100".
        /// </summary>
        public string Convert(decimal Importe)
        {
            // Math.Round here rounds half to even, so 0.125 becomes 0.12.
            Importe = Math.Round(Importe, 2);
            decimal Entero = Math.Truncate(Importe);
            int Centavos = (int)((Importe - Entero) * 100);
            return Letras((long)Entero) + " con " + Centavos.ToString("00") + "/100";
        }

        private string Letras(long Numero)
        {
            if (Numero == 0)
            {
                return "cero";
            }
            long Millones = Numero / 1000000;
            long Miles = Numero / 1000 % 1000;
            long Resto = Numero % 1000;
            string Texto = "";
            if (Millones == 1)
            {
                Texto = "un millón";
            }
            else if (Millones > 1)
            {
                // Millions above 999 recurse through Letras, so 21000000 gives "veintiún
                // millones".
                Texto = Apocope(Letras(Millones)) + " millones";
            }
            if (Miles == 1)
            {
                Texto += " mil";
            }
            else if (Miles > 1)
            {
                // For 21000, Centenar(21) gives "veintiuno", which is shortened to "veintiún mil".
                Texto += " " + Apocope(Centenar((int)Miles)) + " mil";
            }
            if (Resto > 0)
            {
                Texto += " " + Centenar((int)Resto);
            }
            return Texto.Trim();
        }

        /// <summary>
        /// 1 to 999: "cien" alone, "ciento" before more.
        /// </summary>
        private string Centenar(int Numero)
        {
            int Decena = Numero % 100;
            string Texto = Numero == 100 ? "cien" : Centenas[Numero / 100];
            if (Decena > 0)
            {
                string Final = Decena < 30 ? Unidades[Decena] : Decenas[Decena / 10] + (Decena % 10 > 0 ? " y " + Unidades[Decena % 10] : "");
                Texto = (Texto + " " + Final).Trim();
            }
            return Texto;
        }

        /// <summary>
        /// Before "mil" and "millones", "uno" becomes "un" and "veintiuno" becomes "veintiún".
        /// </summary>
        private string Apocope(string Texto)
        {
            // This is checked before the plain "uno" case, which would leave "veintiun" without
            // its accent. "treinta y uno" becomes "treinta y un".
            if (Texto.EndsWith("veintiuno"))
            {
                return Texto.Substring(0, Texto.Length - 9) + "veintiún";
            }
            return Texto.EndsWith("uno") ? Texto.Substring(0, Texto.Length - 1) : Texto;
        }
    }
}
