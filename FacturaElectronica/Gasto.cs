namespace FacturaElectronica
{
    /// <summary>
    /// One expense line of the invoice (gstfac.xml).
    /// </summary>
    public class Gasto
    {
        public int id { get; set; }
        public int Nro { get; set; }
        public string Concepto { get; set; }
        public decimal ValorConcepto { get; set; }
    }
}
