using System;
using System.Windows.Forms;
using Microsoft.Reporting.WinForms;

namespace Ejemplo
{
    /// <summary>
    /// The host program's part: a ReportViewer over a report that declares the issuer parameters,
    /// and the issuer-data dialog on it.
    /// </summary>
    static class Program
    {
        [STAThread]
        static void Main()
        {
            Form ventana = new Form { Text = "Recibo", Width = 820, Height = 600 };
            ReportViewer visor = new ReportViewer { Dock = DockStyle.Fill };
            visor.LocalReport.ReportPath = AppDomain.CurrentDomain.BaseDirectory + "Recibo.rdlc";
            visor.LocalReport.EnableExternalImages = true;
            ventana.Controls.Add(visor);
            ventana.Shown += (s, e) => new ReciboDesdeXMLGenerico.frmConfiguracion(visor).ShowDialog(ventana);
            Application.Run(ventana);
        }
    }
}
