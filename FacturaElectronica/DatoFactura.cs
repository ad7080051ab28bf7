namespace FacturaElectronica
{
    /// <summary>
    /// One data line of the invoice (datfac.xml): a name and its value, with no amount.
    /// </summary>
    public class DatoFactura
    {
        public int Numero { get; set; }
        public string Nombre { get; set; }
        public string Valor { get; set; }
    }
}
