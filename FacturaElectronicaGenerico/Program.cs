/*
 * Startup reads settings from the application config, builds the shared connection string from a
 * per-user registry value plus a base name, asks the shared Sistema instance for a Factura, and
 * opens the main form with it and the assembly's file version. Any startup error is shown in a
 * message box and then rethrown.
 */
using System.Configuration;
using Microsoft.Win32;
using System;
using System.Windows.Forms;

namespace FacturaElectronicaGenerico
{
    /// <summary>
    /// Pagina de entrada de la aplicación
    /// </summary>
    static class Program
    {
        /// <summary>
        /// Punto de entrada principal de la aplicación.
        /// </summary>
        [STAThread]
        static void Main()
        {
            try
            {
                // A missing or non-numeric setting throws here, which lands in the catch below.
                FacturaElectronica.Sistema.getInstancia.AñoOffice = int.Parse(ConfigurationManager.AppSettings["AñoOffice"].ToString());
                string Ruta = ConfigurationManager.AppSettings["RegistryRuta"].ToString();
                string Clave = ConfigurationManager.AppSettings["RegistryClave"].ToString();
                string NombreBase = ConfigurationManager.AppSettings["NombreBase"].ToString();
                // OpenSubKey returns null when the path is absent, so ConnectionString then keeps
                // whatever value Sistema already holds.
                RegistryKey key = Registry.CurrentUser.OpenSubKey(Ruta);
                if (key != null)
                {
                    object resultado = key.GetValue(Clave);
                    // The base name is appended directly, with no separator added.
                    if (resultado != null)
                        FacturaElectronica.Sistema.getInstancia.ConnectionString = resultado.ToString() + NombreBase;
                    key.Close();
                }
                // These must run before any window is created.
                Application.EnableVisualStyles();
                Application.SetCompatibleTextRenderingDefault(false);
                FacturaElectronica.Factura factura = FacturaElectronica.Sistema.getInstancia.ObtenerFactura();
                System.Reflection.Assembly assem = System.Reflection.Assembly.GetExecutingAssembly();
                System.Diagnostics.FileVersionInfo assemVersion = System.Diagnostics.FileVersionInfo.GetVersionInfo(assem.Location);
                string productVersion = assemVersion.FileVersion;

                // With no Factura, no form opens and the application simply ends.
                if (factura != null)
                    Application.Run(new frmPrincipal(factura, productVersion));
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.ToString(),"Error en submain");
                // The bare throw rethrows with the original stack trace after the user has seen
                // it.
                throw;
            }




        }
    }
}
