// Stand-in for Microsoft.Reporting.WinForms (Report Viewer), which no package serves here: a
// scrollable panel showing the page that LocalReport draws.
using System.Drawing;
using System.Drawing.Printing;
using System.Windows.Forms;

namespace Microsoft.Reporting.WinForms
{
    public class ReportViewer : Panel
    {
        private readonly PictureBox pagina = new PictureBox();

        public ReportViewer()
        {
            LocalReport = new LocalReport();
            AutoScroll = true;
            pagina.SizeMode = PictureBoxSizeMode.AutoSize;
            Controls.Add(pagina);
        }

        public LocalReport LocalReport { get; private set; }

        public void RefreshReport()
        {
            if (pagina.Image != null)
            {
                pagina.Image.Dispose();
            }
            pagina.Image = LocalReport.Render();
        }

        /// <summary>
        /// Shows the print dialog and prints the page that RefreshReport shows.
        /// </summary>
        public DialogResult PrintDialog()
        {
            using (PrintDocument documento = new PrintDocument())
            using (System.Windows.Forms.PrintDialog dialogo = new System.Windows.Forms.PrintDialog())
            {
                dialogo.Document = documento;
                DialogResult resultado = dialogo.ShowDialog(this);
                if (resultado == DialogResult.OK)
                {
                    using (Bitmap hoja = LocalReport.Render())
                    {
                        documento.PrintPage += (s, e) => e.Graphics.DrawImage(hoja, e.PageBounds);
                        documento.Print();
                    }
                }
                return resultado;
            }
        }
    }
}
