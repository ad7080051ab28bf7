/*
 * Carries one invoice as header text, decimal totals and separate line sections for data, taxes,
 * expenses and advance receipts. The header fields, including the dates and the CAE, stay as
 * strings, while the amounts are decimals. Nothing in the class ties the totals to the lists, so
 * whoever fills the object must keep them consistent.
 */
using System.Collections.Generic;

namespace FacturaElectronica
{
    /// <summary>
    /// Invoice read from the export files by Sistema.ObtenerFactura. Plain data holder: the lists
    /// start empty so the readers can add to them.
    /// </summary>
    public class Factura
    {
        /// <summary>
        /// Each of the seven list properties gets an empty list, so a new invoice can be enumerated
        /// without null checks. The setters are public, so a caller can still replace a list with
        /// null.
        /// </summary>
        public Factura()
        {
            Recibos = new List<ReciboAdelanto>();
            Gravamenes = new List<Gravamen>();
            DatosFactura = new List<DatoFactura>();
            GastosExentos = new List<Gasto>();
            GastosGravados = new List<Gasto>();
            GastosGravadosConIVA = new List<Gasto>();
            GastosNoGravados = new List<Gasto>();
        }

        public string Interno { get; set; }
        public string CUITCliente { get; set; }
        public string CUITUsuario { get; set; }
        public string NombreCliente { get; set; }
        public string Domicilio { get; set; }
        public string Localidad { get; set; }
        public string CondicionIVA { get; set; }
        public string NroFactura { get; set; }
        public string Descripcion { get; set; }
        public string FechaFactura { get; set; }
        public string CodigoBarra { get; set; }
        public string CAE { get; set; }
        public string VencimientoCAE { get; set; }
        public string cbu { get; set; }
        public bool SumarNoGravados { get; set; }
        public bool TieneGravamenes { get; set; }
        public bool miPyme { get; set; }
        public TipoFactura TipoFactura { get; set; }

        /// <summary>
        /// These are stored values only; none of them is computed here from the Gasto or Gravamen
        /// lists.
        /// </summary>
        public decimal TotalGravado { get; set; }
        public decimal TotalNoGravado { get; set; }
        public decimal TotalGravamenes { get; set; }
        public decimal SubTotal { get; set; }
        public decimal Total { get; set; }
        public decimal Exento { get; set; }
        public decimal Anticipo { get; set; }
        public decimal TotalIVA { get; set; }
        public decimal SaldoFavor { get; set; }
        public decimal IvaPorcentaje { get; set; }
        public decimal TotalExento { get; set; }
        public decimal TotalGravadoConIVA { get; set; }

        /// <summary>
        /// The constructor does not create this, so it stays null until a reader assigns it, unlike
        /// the Recibos list.
        /// </summary>
        public Recibo Recibo { get; set; }
        public List<ReciboAdelanto> Recibos { get; set; }
        public List<Gravamen> Gravamenes { get; set; }
        public List<DatoFactura> DatosFactura { get; set; }
        public List<Gasto> GastosExentos { get; set; }
        public List<Gasto> GastosGravados { get; set; }
        public List<Gasto> GastosGravadosConIVA { get; set; }
        public List<Gasto> GastosNoGravados { get; set; }
    }
}
