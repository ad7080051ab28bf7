/*
 * Opens the main window on the invoice read from the export files that Escribir writes, and gives
 * subclasses reflection helpers that raise clicks and keys, reach private members, find controls
 * by name and work modal dialogs. Abrir must follow Escribir, and it fills factura and ventana for
 * the helpers and tests. Dispose closes every open form, then restores the configuration file and
 * the working folder.
 */
using System;
using System.Linq;
using System.Reflection;
using System.Runtime.ExceptionServices;
using System.Windows.Forms;
using FacturaElectronicaGenerico;
using Microsoft.Reporting.WinForms;

namespace FacturaElectronica.Tests
{
    /// <summary>
    /// The program's main window on an invoice that Sistema reads from export files, with the
    /// working folder and configuration put back afterwards.
    /// </summary>
    public abstract class ConVentanaPrincipal : IDisposable
    {
        protected readonly Exportaciones exportaciones = new Exportaciones();
        protected readonly ConfiguracionDePrueba configuracion = new ConfiguracionDePrueba();
        protected Factura factura;
        protected frmPrincipal ventana;

        public virtual void Dispose()
        {
            // The forms are copied to a list first, because disposing a form removes it from
            // Application.OpenForms, which must not change while it is enumerated.
            foreach (Form abierta in Application.OpenForms.Cast<Form>().ToList())
            {
                abierta.Dispose();
            }
            configuracion.Dispose();
            exportaciones.Dispose();
        }

        protected Exportaciones Escribir(string impresion)
        {
            // The rows agree with one another: gravado 1000, no gravado 200, gravámenes 50 and IVA
            // 210 add up to the 1460 total, and the 200 freight (GSTIVA N) and 1000 fees (S) match
            // the two net totals. impresion is appended as further attributes of the single
            // impresion_factura row.
            return exportaciones
                .Escribir("impresion_factura.xml", "NOMBRE_CLIENTE=\"Distribuidora del Sur\" DOMICILIO=\"San Martín 456\" LOCALIDAD=\"Rosario\" CONDICIONIVA=\"Responsable Inscripto\" " +
                    "DOCUMENTO_NUMERO=\"0001-00001234\" DESCRIPCION=\"Servicios de noviembre\" DOCUMENTO_TIPO_FACTURA=\"A\" NETO_GRAVADO_TOTAL=\"1000\" " +
                    "NETO_NO_GRAVADO_TOTAL=\"200\" GRAVAMENES_TOTAL=\"50\" IVA_TOTAL=\"210\" FACTURA_TOTAL=\"1460\" CODIGO_BARRAS=\"3012345678900100001741234567890122026122\" " + impresion)
                .Escribir("datfac.xml", "CPTODESC=\"Orden de compra\" CPTOVALOR=\"OC-4471\"", "CPTODESC=\"Remito\" CPTOVALOR=\"0001-00005678\"")
                .Escribir("grvfac.xml", "GRVDESC=\"Percepción IIBB\" GRVVALOR=\"50\"")
                .Escribir("gstfac.xml", "GSTDESC=\"Flete\" GSTVALOR=\"200\" GSTIVA=\"N\"", "GSTDESC=\"Honorarios\" GSTVALOR=\"1000\" GSTIVA=\"S\"");
        }

        protected LocalReport Abrir()
        {
            factura = Sistema.getInstancia.ObtenerFactura();
            ventana = new frmPrincipal(factura, "1.0");
            ventana.Show();
            return Visor(ventana).LocalReport;
        }

        protected static ReportViewer Visor(frmPrincipal ventana)
        {
            // If the field is renamed, GetField returns null and this fails with a
            // NullReferenceException.
            return (ReportViewer)typeof(frmPrincipal).GetField("reportViewerFactura", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(ventana);
        }

        protected static string Parametro(LocalReport reporte, string nombre)
        {
            // Several values are joined with a bar, as "a|b"; a single value comes back as is.
            return string.Join("|", reporte.GetParameters()[nombre].Values);
        }

        /// <summary>
        /// A click as the user's: raises the control's Click event.
        /// </summary>
        protected static void Clic(Control control)
        {
            // Calling the protected OnClick directly also serves controls, such as PictureBox,
            // that have no PerformClick.
            typeof(Control).GetMethod("OnClick", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(control, new object[] { EventArgs.Empty });
        }

        protected static void Tecla(Form pantalla, Keys tecla)
        {
            // KeyDown is raised on the form itself, not on the child that has focus, so only the
            // form's own handlers see the key.
            typeof(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(pantalla, new object[] { new KeyEventArgs(tecla) });
        }

        /// <summary>
        /// Runs abrir, which shows a new modal dialog of type T, and works the dialog with accion
        /// while it is shown; the dialog is closed if accion leaves it open.
        /// </summary>
        protected static void EnDialogo<T>(Action abrir, Action<T> accion) where T : Form
        {
            Exception fallo = null;
            Form[] abiertas = Application.OpenForms.Cast<Form>().ToArray();
            EventHandler alEsperar = null;
            // ShowDialog runs its own message loop, which raises Application.Idle. The handler
            // waits until a visible modal T that was not open before appears, then unhooks itself
            // so that a nested EnDialogo inside accion does not run it again.
            alEsperar = (s, e) =>
            {
                T dialogo = Application.OpenForms.OfType<T>().FirstOrDefault(f => f.Visible && f.Modal && !abiertas.Contains(f));
                if (dialogo == null)
                {
                    return;
                }
                Application.Idle -= alEsperar;
                try
                {
                    accion(dialogo);
                }
                catch (Exception ex)
                {
                    // The exception is kept rather than thrown inside the dialog's loop, and is
                    // rethrown with its stack trace once abrir returns.
                    fallo = ex;
                }
                if (dialogo.Visible)
                {
                    dialogo.Close();
                }
            };
            Application.Idle += alEsperar;
            abrir();
            // This also unhooks the handler when abrir never showed a matching dialog.
            Application.Idle -= alEsperar;
            if (fallo != null)
            {
                ExceptionDispatchInfo.Capture(fallo).Throw();
            }
        }

        protected static T Control<T>(Form pantalla, string nombre) where T : Control
        {
            // The search covers nested containers. Single throws when no control, or more than
            // one, has the name.
            return (T)pantalla.Controls.Find(nombre, true).Single();
        }
    }
}
