/*
 * Holds one invoice type record as plain read-write properties, each backed by its own private
 * field, with no validation, conversion or other logic.
 */
using System;
using System.Data.SqlClient;
using System.Transactions;


namespace FacturaElectronica
{
    public class TipoFactura
    {
        private string _lID;
        private string _lCodigo;
        

        private string _lLetra;
        private string _lNombre;

        /// <summary>
        /// Stored as free text rather than a flag, so any string, including null or empty, is kept
        /// exactly as assigned.
        /// </summary>
        private string _lNuestroVuestroFavor;

        /// <summary>
        /// Nullable, so it stays null until set and a caller can tell an unset value from zero.
        /// </summary>
        private Nullable<int> _tipoDocRec;

        public string ID
        {
            get { return _lID; }
            set { _lID = value; }
        }

        public string Codigo
        {
            get { return _lCodigo; }
            set { _lCodigo = value; }
        }

        public string Letra
        {
            get { return _lLetra; }
            set { _lLetra = value; }
        }

        public string Nombre
        {
            get { return _lNombre; }
            set { _lNombre = value; }
        }

        public string NuestroVuestroFavor
        {
            get { return _lNuestroVuestroFavor; }
            set { _lNuestroVuestroFavor = value; }
        }
        public Nullable<int> tipoDocRec
        {
            get { return _tipoDocRec; }
            set { _tipoDocRec = value; }
        }

    }
}
