/*
 * Checks that each flag reader of the Configuracion singleton reads its own key, what happens with
 * keys the file lacks, and Divisa's symbol and legend for each currency code. xUnit creates and
 * disposes one instance per test, so ConfiguracionDePrueba puts back any value a test writes.
 */
using System;
using FacturaElectronicaCaltalin;
using Xunit;

namespace FacturaElectronica.Tests
{
    public class ConfiguracionCaltalinTests : IDisposable
    {
        private readonly ConfiguracionDePrueba configuracion = new ConfiguracionDePrueba();
        private readonly Configuracion caltalin = Configuracion.Instancia;

        public void Dispose()
        {
            configuracion.Dispose();
        }

        [Fact]
        public void LectoresDeMarcas_CadaUnoLeeSuClave()
        {
            // Two readers use keys that differ from their names: SumarNoGravados reads
            // SumarNoGravadosTotal, and SumarGravados reads SumarGravadosTotal.
            var lectores = new (Func<bool> Lector, string Clave)[]
            {
                (caltalin.MostrarSaldoRecibo, "MostrarSaldoRecibo"), (caltalin.MostrarGravamenes, "MostrarGravamenes"),
                (caltalin.MostrarNoGravadosEnDetalle, "MostrarNoGravadosEnDetalle"), (caltalin.MostrarNoGravados, "MostrarNoGravados"),
                (caltalin.MostrarGravados, "MostrarGravados"), (caltalin.MostrarExentos, "MostrarExentos"),
                (caltalin.SumarNoGravados, "SumarNoGravadosTotal"), (caltalin.SumarGravados, "SumarGravadosTotal")
            };
            foreach (var marca in lectores)
            {
                // Each key is written both ways. A reader bound to some other, unchanged key would
                // fail one of the two asserts.
                caltalin.GuardarConfiguracion(marca.Clave, caltalin.setTrueFalse(true));
                Assert.True(marca.Lector(), marca.Clave);
                caltalin.GuardarConfiguracion(marca.Clave, caltalin.setTrueFalse(false));
                Assert.False(marca.Lector(), marca.Clave);
            }
            // The word true is not the stored form of a flag, and it reads as false.
            Assert.False(caltalin.getTrueFalse("true"));
        }

        [Fact]
        public void ClaveFaltante_ObtenerConfiguracionFallaYAppVersionDaVacio()
        {
            // With a missing key, reading and writing both throw, while
            // ObtenerConfiguracionAppVersion returns an empty string.
            Assert.Throws<NullReferenceException>(() => caltalin.ObtenerConfiguracion("NoExiste"));
            Assert.Throws<NullReferenceException>(() => caltalin.GuardarConfiguracion("NoExiste", "1"));
            Assert.Equal("", caltalin.ObtenerConfiguracionAppVersion("NoExiste"));
            Assert.Equal("Contado", caltalin.ObtenerConfiguracionAppVersion("FormaPago"));
        }

        /// <summary>
        /// Codes are case-sensitive: lowercase pes is unassigned, and then the symbol and the
        /// legend are the same text.
        /// </summary>
        [Theory]
        [InlineData("PES", "$", "Son Pesos: $")]
        [InlineData("DOL", "USD ", "Son Dolares: USD ")]
        [InlineData("pes", "Divisa no asignada", "Divisa no asignada")]
        public void Divisa_SimboloYLeyendaSegunCodigo(string codigo, string simbolo, string leyenda)
        {
            Assert.Equal(simbolo, Divisa.TipoDivisa(codigo));
            Assert.Equal(leyenda, Divisa.DetalleDivisa(codigo));
        }
    }
}
