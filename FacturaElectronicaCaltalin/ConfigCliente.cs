/*
 * Holds per-client configuration entry points; as shown, selecting a client by numeric id performs
 * no action for any id, including 9909.
 */
using System.Windows.Forms;

namespace FacturaElectronicaCaltalin
{
    public class ConfigCliente
    {

        public static void SeleccionCLiente(int idCLiente)
        {
            switch (idCLiente)
            {
                case 9909:
                    break;
            }
        }

        public static void QuateNixConfig()
        {
        }
    }
}
