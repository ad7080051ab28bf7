/*
 * Maps currency codes to display text. Only the exact, case-sensitive codes "PES" and "DOL" are
 * recognized; anything else, including null, yields "Divisa no asignada".
 */
namespace FacturaElectronicaCaltalin
{
    public static class Divisa
    {
        public static string TipoDivisa(string divisa)
        {
            if (divisa == "PES")
            {
                return "$";
            }
            if (divisa == "DOL")
            {
                return "USD ";
            }
            return "Divisa no asignada";
        }
        /// <summary>
        /// Gives the prefix for an amount in words, with the same fallback text as TipoDivisa.
        /// </summary>
        public static string DetalleDivisa(string divisa)
        {
            if (divisa == "PES")
            {
                return "Son Pesos: $";
            }
            if (divisa == "DOL")
            {
                return "Son Dolares: USD ";
            }
            return "Divisa no asignada";
        }
    }
}
