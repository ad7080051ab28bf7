// Stand-in for iTextSharp's Barcode128, which no package serves for System.Drawing here: the Code 128
// encoding and drawing are handed to ZXing.Net.
using System.Drawing;
using ZXing;
using ZXing.Common;
using ZXing.Rendering;

namespace iTextSharp.text.pdf
{
    public class Barcode128
    {
        public string Code { get; set; }

        public Image CreateDrawingImage(Color foreground, Color background)
        {
            BarcodeWriter escritor = new BarcodeWriter();
            escritor.Format = BarcodeFormat.CODE_128;
            escritor.Options = new EncodingOptions { Height = 50, Margin = 10, PureBarcode = true };
            escritor.Renderer = new BitmapRenderer { Foreground = foreground, Background = background };
            return escritor.Write(Code);
        }
    }
}
