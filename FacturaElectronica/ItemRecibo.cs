namespace FacturaElectronica
{
    /// <summary>
    /// One cheque line of a receipt (recibo_detalle.xml).
    /// </summary>
    public class ItemRecibo
    {
        public string CHKNRO { get; set; }
        public string CHKBAN { get; set; }
        public decimal CHKVLR { get; set; }
    }
}
