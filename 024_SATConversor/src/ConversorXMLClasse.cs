using SAT.Api.Controller;
using SAT.Api.Models.XSD;
using System;

namespace SAT.Conversor
{
    /// <summary>
    /// Turns XML returned by the fiscal device back into typed receipt and cancellation objects.
    /// </summary>
    public class ConversorXMLClasse
    {
        /// <summary>
        /// Converter string XML CFe em CFe
        /// </summary>
        public CFe ConverterXMLCFe(string XMLCFe)
        {
            // A fresh CFe instance is passed as the target for XMLController to fill from the XML.
            return (CFe)XMLController.CreateObject(XMLCFe, new CFe());
        }
        /// <summary>
        /// converter string XML cancelamento do CFe em CFeCanc
        /// </summary>
        public CFeCanc ConverterXMLCFeCanc(string XMLCFeCanc)
        {
            return (CFeCanc)XMLController.CreateObject(XMLCFeCanc, new CFeCanc());
        }
    }
}
