extern alias MireriaPrintManager;
using System.Drawing.Imaging;

namespace Mireria.ApiFiscal
{
    /// <summary>
    /// The print controller that saves the DANFE as an image (Printer with NaoImprimir): 034's
    /// Mireria.PrintManager.Util.PrintControllerFile, under the name Printer uses. 034 is referenced
    /// under an alias, so that its namespace Mireria.PrintManager does not hide 021's PrintManager
    /// in this part's files.
    /// </summary>
    public class PrintControllerFile : MireriaPrintManager::Mireria.PrintManager.Util.PrintControllerFile
    {
        public PrintControllerFile(ImageFormat formato, float escala, long qualidade, string nomeArquivo)
            : base(formato, escala, qualidade, nomeArquivo)
        {
        }
    }
}

namespace PrintManager.Util
{
    /// <summary>
    /// Raw bytes (paper cut) to the printer: 034's Mireria.PrintManager.Util.RawPrinterHelper under
    /// the name Printer uses.
    /// </summary>
    public class RawPrinterHelper : MireriaPrintManager::Mireria.PrintManager.Util.RawPrinterHelper
    {
    }
}
