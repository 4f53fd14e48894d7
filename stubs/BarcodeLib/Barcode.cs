// Stand-in for the BarcodeLib library, which no registry here serves: only the members that
// 034_MireriaPrintManager (Spooler) calls. The bar code image is drawn by the ZXing.Net package,
// in the requested size, with the text under the bars when a label is asked for.
using System.Drawing;
using ZXing;
using ZXing.Common;

namespace BarcodeLib
{
    public enum TYPE { CODE128 }

    public class Barcode
    {
        public static Image DoEncode(TYPE iType, string StringToEncode, bool IncludeLabel, int Width, int Height)
        {
            var escritor = new BarcodeWriter
            {
                Format = BarcodeFormat.CODE_128,
                Options = new EncodingOptions { Width = Width, Height = Height, Margin = 0, PureBarcode = !IncludeLabel }
            };
            return escritor.Write(StringToEncode);
        }
    }
}
