using System;

namespace FacturaElectronica
{
    /// <summary>
    /// One advance receipt applied to the invoice (adlint.xml).
    /// </summary>
    public class ReciboAdelanto
    {
        public DateTime Fecha { get; set; }
        public string Numero { get; set; }
        public string Descripcion { get; set; }
        public string Valor { get; set; }
        public decimal Valor_Saldo { get; set; }
    }
}
