/*
 * Holds serializable identifying data of a terminal device as four plain string properties.
 */
using System;

namespace Mireria.Api.TEF.Modelo
{
    [Serializable]
    public class TerminalInfo
    {
        public string terminalId { get; set; }
        public string mac { get; set; }
        public string model { get; set; }
        public string serialNumber { get; set; }
    }
}
