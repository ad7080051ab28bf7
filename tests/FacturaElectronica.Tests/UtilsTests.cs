/*
 * Checks that Utils.Convert writes an amount in Spanish words followed by the cents as NN/100. The
 * cases cover units, teens, tens, hundreds, thousands, millions and thousands of millions.
 */
using Xunit;

namespace FacturaElectronica.Tests
{
    public class UtilsTests
    {
        /// <summary>
        /// 31.999 expects treinta y dos con 00/100, so the amount is rounded to two decimals before
        /// words and cents are split. Before mil and millones the short forms un and veintiún are
        /// used.
        /// </summary>
        [Theory]
        [InlineData(1210.50, "mil doscientos diez con 50/100")]
        [InlineData(0.05, "cero con 05/100")]
        [InlineData(1, "uno con 00/100")]
        [InlineData(16, "dieciséis con 00/100")]
        [InlineData(21, "veintiuno con 00/100")]
        [InlineData(31.999, "treinta y dos con 00/100")]
        [InlineData(100, "cien con 00/100")]
        [InlineData(101, "ciento uno con 00/100")]
        [InlineData(579, "quinientos setenta y nueve con 00/100")]
        [InlineData(21701, "veintiún mil setecientos uno con 00/100")]
        [InlineData(131900, "ciento treinta y un mil novecientos con 00/100")]
        [InlineData(1000000, "un millón con 00/100")]
        [InlineData(21001000, "veintiún millones mil con 00/100")]
        [InlineData(2000000000, "dos mil millones con 00/100")]
        public void Convert_EscribeElImporteEnLetras(double importe, string letras)
        {
            Assert.Equal(letras, Utils.getInstancia.Convert((decimal)importe));
        }
    }
}
