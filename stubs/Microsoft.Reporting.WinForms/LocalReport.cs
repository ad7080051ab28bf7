// Stand-in for Microsoft.Reporting.WinForms (Report Viewer), which no package serves here. It reads
// the report definition (.rdlc) and draws its text boxes and external images on a single page.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Text.RegularExpressions;
using System.Xml.Linq;

namespace Microsoft.Reporting.WinForms
{
    public class LocalReport
    {
        private string reportPath = "";
        private string reportEmbeddedResource = "";
        private Assembly recursos;
        private XElement definicion;
        private readonly Dictionary<string, string[]> valores = new Dictionary<string, string[]>();

        /// <summary>
        /// Setting a definition drops the one loaded and the parameter values set for it.
        /// </summary>
        public string ReportPath
        {
            get { return reportPath; }
            set { reportPath = value; Descartar(); }
        }

        public string ReportEmbeddedResource
        {
            get { return reportEmbeddedResource; }
            [MethodImpl(MethodImplOptions.NoInlining)]
            set { reportEmbeddedResource = value; recursos = Assembly.GetCallingAssembly(); Descartar(); }
        }

        public bool EnableExternalImages { get; set; }

        private void Descartar()
        {
            definicion = null;
            valores.Clear();
        }

        /// <summary>
        /// Read from ReportPath, or from the embedded resource when the path is empty.
        /// </summary>
        private XElement Definicion
        {
            get
            {
                if (definicion == null)
                {
                    if (!string.IsNullOrEmpty(reportPath))
                    {
                        definicion = XElement.Load(reportPath);
                    }
                    else
                    {
                        using (Stream recurso = recursos.GetManifestResourceStream(reportEmbeddedResource))
                        {
                            definicion = XElement.Load(recurso);
                        }
                    }
                }
                return definicion;
            }
        }

        private static IEnumerable<XElement> Elementos(XElement padre, string nombre)
        {
            return padre.Descendants().Where(e => e.Name.LocalName == nombre);
        }

        private static XElement Hijo(XElement padre, string nombre)
        {
            return padre == null ? null : padre.Elements().FirstOrDefault(e => e.Name.LocalName == nombre);
        }

        private IEnumerable<string> Declarados
        {
            get { return Elementos(Definicion, "ReportParameter").Select(p => (string)p.Attribute("Name")); }
        }

        /// <summary>
        /// Each name must be declared in the definition.
        /// </summary>
        public void SetParameters(IEnumerable<ReportParameter> parameters)
        {
            foreach (ReportParameter parametro in parameters)
            {
                if (!Declarados.Contains(parametro.Name))
                {
                    throw new ArgumentException("The report parameter '" + parametro.Name + "' is not defined in this report.");
                }
                valores[parametro.Name] = parametro.Values.Cast<string>().ToArray();
            }
        }

        public ReportParameterInfoCollection GetParameters()
        {
            return new ReportParameterInfoCollection(Declarados.Select(n => new ReportParameterInfo(n, Valores(n))).ToList());
        }

        /// <summary>
        /// The values set by SetParameters, else the definition's default values, else none.
        /// </summary>
        private IList<string> Valores(string nombre)
        {
            string[] valor;
            if (valores.TryGetValue(nombre, out valor))
            {
                return valor;
            }
            XElement declarado = Elementos(Definicion, "ReportParameter").FirstOrDefault(p => (string)p.Attribute("Name") == nombre);
            XElement defecto = Hijo(declarado, "DefaultValue");
            return defecto == null ? new string[0] : Elementos(defecto, "Value").Select(v => v.Value).ToArray();
        }

        /// <summary>
        /// Literal text, or =Parameters!Name.Value.
        /// </summary>
        private string Evaluar(XElement valor)
        {
            if (valor == null)
            {
                return "";
            }
            Match parametro = Regex.Match(valor.Value, @"^=Parameters!(\w+)\.Value$");
            return parametro.Success ? Texto(parametro.Groups[1].Value) : valor.Value;
        }

        /// <summary>
        /// A parameter's values as the report shows them, joined by ", ".
        /// </summary>
        private string Texto(string nombre)
        {
            return string.Join(", ", Valores(nombre));
        }

        /// <summary>
        /// A size such as 2.5cm, 10mm, 1in or 8pt, in pixels at 96 dpi.
        /// </summary>
        private static float Medida(XElement padre, string nombre)
        {
            XElement medida = Hijo(padre, nombre);
            if (medida == null)
            {
                return 0;
            }
            string texto = medida.Value.Trim();
            float numero = float.Parse(texto.Substring(0, texto.Length - 2), CultureInfo.InvariantCulture);
            switch (texto.Substring(texto.Length - 2))
            {
                case "cm": return numero * 96 / 2.54f;
                case "mm": return numero * 96 / 25.4f;
                case "in": return numero * 96;
                default: return numero * 96 / 72;
            }
        }

        /// <summary>
        /// Draws the page: a parameter with no value and no default shows an error instead, as the
        /// real viewer does.
        /// </summary>
        internal Bitmap Render()
        {
            XElement pagina = Elementos(Definicion, "Page").FirstOrDefault() ?? Definicion;
            float izquierda = Medida(pagina, "LeftMargin");
            float arriba = Medida(pagina, "TopMargin");
            Bitmap hoja = new Bitmap((int)Medida(pagina, "PageWidth"), (int)Medida(pagina, "PageHeight"));
            using (Graphics g = Graphics.FromImage(hoja))
            using (Font fuente = new Font("Arial", 10))
            {
                g.Clear(Color.White);
                string faltante = Declarados.FirstOrDefault(n => Valores(n).Count == 0);
                if (faltante != null)
                {
                    g.DrawString("The '" + faltante + "' parameter is missing a value", fuente, Brushes.Red, izquierda, arriba);
                    return hoja;
                }
                XElement cuerpo = Elementos(Definicion, "Body").First();
                foreach (XElement item in Hijo(cuerpo, "ReportItems").Elements().Where(i => !Oculto(i)))
                {
                    RectangleF lugar = new RectangleF(izquierda + Medida(item, "Left"), arriba + Medida(item, "Top"), Medida(item, "Width"), Medida(item, "Height"));
                    if (item.Name.LocalName == "Textbox")
                    {
                        DibujarTexto(g, item, lugar);
                    }
                    else if (item.Name.LocalName == "Image" && EnableExternalImages)
                    {
                        DibujarImagen(g, item, lugar);
                    }
                }
            }
            return hoja;
        }

        /// <summary>
        /// Visibility/Hidden: true, or =Parameters!Name.Value = "text" (or &lt;&gt;) that holds.
        /// </summary>
        private bool Oculto(XElement item)
        {
            XElement oculto = Hijo(Hijo(item, "Visibility"), "Hidden");
            if (oculto == null)
            {
                return false;
            }
            string expresion = oculto.Value.Trim();
            Match condicion = Regex.Match(expresion, @"^=Parameters!(\w+)\.Value\s*(=|<>)\s*""([^""]*)""$");
            if (!condicion.Success)
            {
                return expresion.Equals("true", StringComparison.OrdinalIgnoreCase);
            }
            bool igual = Texto(condicion.Groups[1].Value) == condicion.Groups[3].Value;
            return condicion.Groups[2].Value == "=" ? igual : !igual;
        }

        private void DibujarTexto(Graphics g, XElement caja, RectangleF lugar)
        {
            string texto = string.Join("\n", Elementos(caja, "Paragraph").Select(p => string.Concat(Elementos(p, "TextRun").Select(t => Evaluar(Hijo(t, "Value"))))));
            XElement estilo = Hijo(Elementos(caja, "TextRun").FirstOrDefault(), "Style");
            XElement familia = Hijo(estilo, "FontFamily");
            XElement peso = Hijo(estilo, "FontWeight");
            XElement alineacion = Hijo(Hijo(Elementos(caja, "Paragraph").FirstOrDefault(), "Style"), "TextAlign");
            float puntos = Hijo(estilo, "FontSize") == null ? 10 : Medida(estilo, "FontSize") * 72 / 96;
            using (Font fuente = new Font(familia == null ? "Arial" : familia.Value, puntos, peso != null && peso.Value == "Bold" ? FontStyle.Bold : FontStyle.Regular))
            using (StringFormat formato = new StringFormat())
            {
                if (alineacion != null && alineacion.Value == "Right")
                {
                    formato.Alignment = StringAlignment.Far;
                }
                else if (alineacion != null && alineacion.Value == "Center")
                {
                    formato.Alignment = StringAlignment.Center;
                }
                g.DrawString(texto, fuente, Brushes.Black, lugar, formato);
            }
        }

        /// <summary>
        /// Draws a "File:" image scaled to fit its box. The path goes to GDI+ as given, so a path
        /// with backslashes finds the file that Image.Save wrote under that same name. An image
        /// that cannot be read is left out, as the real viewer leaves it blank.
        /// </summary>
        private void DibujarImagen(Graphics g, XElement imagen, RectangleF lugar)
        {
            string valor = Evaluar(Hijo(imagen, "Value"));
            if (!valor.StartsWith("File:", StringComparison.OrdinalIgnoreCase))
            {
                return;
            }
            try
            {
                using (Bitmap archivo = new Bitmap(valor.Substring(5)))
                {
                    float escala = Math.Min(lugar.Width / archivo.Width, lugar.Height / archivo.Height);
                    g.DrawImage(archivo, lugar.X, lugar.Y, archivo.Width * escala, archivo.Height * escala);
                }
            }
            catch (ArgumentException)
            {
            }
        }
    }
}
