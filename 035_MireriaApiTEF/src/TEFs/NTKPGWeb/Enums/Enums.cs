namespace Mireria.Api.TEF.TEFs.NTKPGWeb.Enums
{
    /// <summary>
    /// Codes of the NTK POS library (PTI_DLL.dll).
    /// </summary>
    public class Enums
    {
        /// <summary>
        /// Return codes (piRet) of the PTI_* calls: 0 success, the failures from -2001 on.
        /// PTIRET_NEWCONN is what PTI_ConnectionLoop gives when a terminal has just connected.
        /// </summary>
        public enum PTI_Retorno : short
        {
            PTIRET_OK = 0,
            PTIRET_INVPARAM = -2001,
            PTIRET_NOCONN = -2002,
            PTIRET_BUSY = -2003,
            PTIRET_TIMEOUT = -2004,
            PTIRET_CANCEL = -2005,
            PTIRET_NODATA = -2006,
            PTIRET_BUFOVRFLW = -2007,
            PTIRET_SOCKETERR = -2008,
            PTIRET_WRITEERR = -2009,
            PTIRET_EFTERR = -2010,
            PTIRET_INTERNALERR = -2011,
            PTIRET_PROTOCOLERR = -2012,
            PTIRET_SECURITYERR = -2013,
            PTIRET_PRINTERR = -2014,
            PTIRET_NOPAPER = -2015,
            PTIRET_NEWCONN = -2016,
            PTIRET_NONEWCONN = -2017,
            PTIRET_NOTSUPPORTED = -2057,
            PTIRET_CRYPTERR = -2058
        }

        /// <summary>
        /// State of a terminal given by PTI_CheckStatus.
        /// </summary>
        public enum PTI_Status : ushort
        {
            PTISTAT_IDLE = 0,
            PTISTAT_BUSY = 1,
            PTISTAT_NOCONN = 2
        }

        /// <summary>
        /// Information of the last operation of a terminal, read with PTI_EFT_GetInfo. The amount
        /// (37, cents as text) and the currency (38) are also the codes PTI_EFT_AddParam sends them
        /// with, and 87 the original date of a reversal.
        /// </summary>
        public enum PRI_OperacoesParametros
        {
            PWINFO_OPERATION = 1,
            PWINFO_MERCHANTCNPJCPF = 2,
            PWINFO_FISCALREF = 3,
            PWINFO_CARDTYPE = 4,
            PWINFO_PRODUCTNAME = 5,
            PWINFO_DATETIME = 6,
            PWINFO_REQNUM = 7,
            PWINFO_AUTHSYST = 8,
            PWINFO_VIRTMERCH = 9,
            PWINFO_AUTMERCHID = 10,
            PWINFO_FINTYPE = 11,
            PWINFO_INSTALLMENTS = 12,
            PWINFO_INSTALLMDATE = 13,
            PWINFO_RESULTMSG = 14,
            PWINFO_AUTLOCREF = 15,
            PWINFO_AUTEXTREF = 16,
            PWINFO_AUTHCODE = 17,
            PWINFO_AUTRESPCODE = 18,
            PWINFO_DISCOUNTAMT = 19,
            PWINFO_CASHBACKAMT = 20,
            PWINFO_CARDNAME = 21,
            PWINFO_BOARDINGTAX = 22,
            PWINFO_TIPAMOUNT = 23,
            PWINFO_RCPTFULL = 24,
            PWINFO_RCPTMERCH = 25,
            PWINFO_RCPTCHOLDER = 26,
            PWINFO_RCPTCHSHORT = 27,
            PWINFO_CARDENTMODE = 28,
            PWINFO_CARDPARCPAN = 29,
            PWINFO_CHOLDVERIF = 30,
            PWINFO_PNDAUTHSYST = 31,
            PWINFO_PNDVIRTMERCH = 32,
            PWINFO_PNDAUTLOCREF = 33,
            PWINFO_PNDAUTEXTREF = 34,
            PWINFO_DUEAMNT = 35,
            PWINFO_READJUSTEDAMNT = 36,
            PWINFO_TOTAMNT = 37,
            PWINFO_CURRENCY = 38,
            PWINFO_TRNORIGDATE = 87
        }
    }
}
