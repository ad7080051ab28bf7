namespace FacturaElectronica
{
    /// <summary>
    /// One tax line of the invoice (grvfac.xml).
    /// </summary>
    public class Gravamen
    {
        public string Descripcion { get; set; }
        public decimal Valor { get; set; }
    }
}
