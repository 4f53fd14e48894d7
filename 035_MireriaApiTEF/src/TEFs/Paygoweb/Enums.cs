namespace Mireria.Api.TEF.TEFs.Paygoweb
{
    /// <summary>
    /// Codes exchanged with the PayGo Web library (PGWebLib.dll): operations, information
    /// identifiers, return codes, confirmation statuses and the data types it asks for.
    /// </summary>
    public class Enums
    {
        /// <summary>
        /// Operation opened by PW_iNewTransac.
        /// </summary>
        public enum E_PWOPER
        {
            PWOPER_ACTIVATE = 1,
            PWOPER_MENUADM = 2,
            PWOPER_SALE = 3
        }

        /// <summary>
        /// Identifiers of the information given with PW_iAddParam and read with PW_iGetResult.
        /// Enum.GetValues lists them in value order, which is the order FrmPaygoweb reads them.
        /// </summary>
        public enum E_PWINFO
        {
            PWINFO_AUTNAME = 1,
            PWINFO_AUTVERSION = 2,
            PWINFO_AUTDESENVOLVEDOR = 3,
            PWINFO_AUTCAPABILITIES = 4,
            PWINFO_AUTHORIZERID = 5,
            PWINFO_SERVERIP = 6,
            PWINFO_CNPJ = 7,
            PWINFO_USERAUTHENTICATION = 8,
            PWINFO_USINGPINPAD = 9,
            PWINFO_PPCOMMPORT = 10,
            PWINFO_PDC_MODEL = 11,
            PWINFO_DATETIME_TRANSACTION = 12,
            PWINFO_HEADERLEN = 13,
            PWINFO_PROMPTGENMSG = 14,
            PWINFO_CURRENCY = 15,
            PWINFO_TYPEOF_TRANSACTION = 16,
            PWINFO_AMOUNT = 17,
            PWINFO_CARDTYPE = 18,
            PWINFO_SERVERREPONSE = 19,
            PWINFO_REQNUM = 20,
            PWINFO_AUTLOCREF = 21,
            PWINFO_AUTEXTREF = 22,
            PWINFO_VIRTMERCH = 23,
            PWINFO_AUTHSYST = 24,
            PWINFO_AUTHCODE = 25,
            PWINFO_CARDNAME = 26,
            PWINFO_INSTALLMENTS = 27,
            PWINFO_CARDEXPDATE = 28,
            PWINFO_CHOLDERNAME = 29,
            PWINFO_DEFAULTCARDPARCPAN = 30,
            PWINFO_RESULTMSG = 31,
            PWINFO_GENERALREJMSG = 32,
            PWINFO_RCPTFULL = 33,
            PWINFO_RCPTMERCH = 34,
            PWINFO_RCPTCHOLDER = 35,
            PWINFO_DSPQRCODE = 36,
            PWINFO_PNDREQNUM = 37,
            PWINFO_PNDAUTLOCREF = 38,
            PWINFO_PNDAUTEXTREF = 39,
            PWINFO_PNDVIRTMERCH = 40,
            PWINFO_PNDAUTHSYST = 41,
            PWINFO_OPERATION = 42
        }

        /// <summary>
        /// Return codes of the library calls; they fit in a short, as FrmPaygoweb compares them.
        /// </summary>
        public enum E_PWRET
        {
            PWRET_OK = 0,
            PWRET_INVPARAM = -1,
            PWRET_NODATA = -2,
            PWRET_MOREDATA = -3,
            PWRET_DLLNOTINIT = -4,
            PWRET_TRNNOTINIT = -5,
            PWRET_CANCEL = -6,
            PWRET_DISPLAY = -7,
            PWRET_NOTHING = -8,
            PWRET_FROMHOST = -9,
            PWRET_NOCNFTRANSACTION = -10
        }

        /// <summary>
        /// Status given to PW_iConfirmation: confirmed, or reversed for the reason named.
        /// </summary>
        public enum E_PWCNF : uint
        {
            PWCNF_CNF_AUTO = 1,
            PWCNF_REV_ABORT = 2,
            PWCNF_REV_PWR_AUT = 3,
            PWCNF_REV_MANU_AUT = 4
        }

        /// <summary>
        /// Kind of data a PW_GetData item asks for (its bTipoDeDado).
        /// </summary>
        public enum PWDAT_TYPE : byte
        {
            PW_NOT_USED = 0,
            PWDAT_MENU = 1,
            PWDAT_CARDFULLPAN = 2,
            PWDAT_PPENTRY_STRING = 3,
            PWDAT_PPREMCRD_STRING = 4,
            PWDAT_PPGENCOMMAND = 5,
            PWDAT_USERAUTH_STRING = 6,
            PWDAT_USERAUTH_CONFIG = 7,
            PWDAT_PPCOMP_STRING = 8,
            PWDAT_PPFINISHCHIP_STRING = 9,
            PWDAT_PPCONF_CODE = 10,
            PWDAT_PPGETPIN = 11,
            PWDAT_PPGETDATA = 12,
            PWDAT_BARCODE_STRING = 13,
            PWDAT_PROC_MSG = 14,
            PWDAT_QR_STRING = 15
        }
    }
}
