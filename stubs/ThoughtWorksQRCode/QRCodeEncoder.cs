// Stand-in for the ThoughtWorks.QRCode library, which no registry here serves: only the members
// that 034_MireriaPrintManager (Spooler) calls. The QR code itself is made by the QRCoder package,
// in the requested mode, version, error correction and pixels per module (drawn byte by byte as a
// BMP: QRCoder's System.Drawing renderer gave unreadable codes under Mono at small scales).
using System.Drawing;
using System.IO;
using QRCoder;

namespace ThoughtWorks.QRCode.Codec
{
    public class QRCodeEncoder
    {
        public enum ENCODE_MODE { ALPHA_NUMERIC, NUMERIC, BYTE }

        public enum ERROR_CORRECTION { L, M, Q, H }

        public ENCODE_MODE QRCodeEncodeMode { get; set; } = ENCODE_MODE.BYTE;

        public int QRCodeScale { get; set; } = 4;

        public int QRCodeVersion { get; set; } = 7;

        public ERROR_CORRECTION QRCodeErrorCorrect { get; set; } = ERROR_CORRECTION.M;

        public Bitmap Encode(string content)
        {
            // BYTE mode is asked for by sending the text as UTF-8; QRCoder picks numeric or
            // alphanumeric on its own for the other modes.
            using (var gerador = new QRCodeGenerator())
            using (var dados = gerador.CreateQrCode(content, (QRCodeGenerator.ECCLevel)(int)QRCodeErrorCorrect,
                QRCodeEncodeMode == ENCODE_MODE.BYTE, false, QRCodeGenerator.EciMode.Default, QRCodeVersion))
            using (var bmp = new Bitmap(new MemoryStream(new BitmapByteQRCode(dados).GetGraphic(QRCodeScale))))
                return new Bitmap(bmp);
        }
    }
}
