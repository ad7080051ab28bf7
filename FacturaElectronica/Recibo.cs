/*
 * Holds one receipt: its header and client data as strings, two decimal amounts, and its cheque
 * lines in Detalle.
 */
using System.Collections.Generic;

namespace FacturaElectronica
{
    /// <summary>
    /// Receipt read from the recibo_*.xml export files. Plain data holder.
    /// </summary>
    public class Recibo
    {
        /// <summary>
        /// Only Detalle is created here. The string fields start null and the decimals start at
        /// zero.
        /// </summary>
        public Recibo()
        {
            Detalle = new List<ItemRecibo>();
        }

        public string Interno { get; set; }
        public string CUITCliente { get; set; }
        public string CUITUsuario { get; set; }
        public string INTDescripcion { get; set; }
        public decimal INTMHABER { get; set; }
        public decimal INTDEBE { get; set; }
        public string NroFactura { get; set; }
        public string TipoFactura { get; set; }
        public string FechaFactura { get; set; }
        public string INTFUPD { get; set; }
        public string INTIVAA { get; set; }
        public string INTIVAB { get; set; }
        public string INTORD { get; set; }
        public string CCCIDX { get; set; }
        public string ADLTCE { get; set; }
        public string IMPUTAR { get; set; }

        /// <summary>
        /// The client's name, address and tax condition are kept on the receipt itself rather than
        /// in a separate type.
        /// </summary>
        public string NombreCliente { get; set; }
        public string DireccionCliente { get; set; }
        public string LocalidadCliente { get; set; }
        public string CondicionIVACliente { get; set; }

        public List<ItemRecibo> Detalle { get; set; }
    }
}
