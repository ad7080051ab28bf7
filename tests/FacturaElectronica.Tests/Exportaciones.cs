/*
 * Each instance creates a uniquely named folder under the temp path, copies in the report
 * definitions from beside the test assembly, and makes that folder the current directory. Escribir
 * then fills it with export files, and Dispose leaves the folder and deletes it.
 */
using System;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Threading;

namespace FacturaElectronica.Tests
{
    /// <summary>
    /// A temporary working folder, as the program runs in: the report definitions and export files in
    /// the rowset form the readers expect.
    /// </summary>
    public sealed class Exportaciones : IDisposable
    {
        private readonly string anterior = Environment.CurrentDirectory;

        public Exportaciones()
        {
            // es-AR uses a comma as its decimal separator, so culture-dependent parsing and
            // formatting behave alike on any machine.
            Thread.CurrentThread.CurrentCulture = new CultureInfo("es-AR");
            Carpeta = Path.Combine(Path.GetTempPath(), "exportaciones-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(Carpeta);
            foreach (string reporte in Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "*.rdlc"))
            {
                File.Copy(reporte, Path.Combine(Carpeta, Path.GetFileName(reporte)));
            }
            Environment.CurrentDirectory = Carpeta;
        }

        public string Carpeta { get; private set; }

        public Exportaciones Escribir(string archivo, params string[] filas)
        {
            // Given the rows X="1" and Y="2", the body is <z:row X="1" /><z:row Y="2" />. With no
            // rows, rs:data is empty.
            File.WriteAllText(Path.Combine(Carpeta, archivo),
                "<xml xmlns:rs=\"urn:schemas-microsoft-com:rowset\" xmlns:z=\"#RowsetSchema\"><rs:data>" +
                string.Concat(filas.Select(f => "<z:row " + f + " />")) + "</rs:data></xml>");
            return this;
        }

        public void Dispose()
        {
            // The current directory is moved back first, because Windows will not delete the
            // current directory of a running process.
            Environment.CurrentDirectory = anterior;
            Directory.Delete(Carpeta, true);
        }
    }
}
