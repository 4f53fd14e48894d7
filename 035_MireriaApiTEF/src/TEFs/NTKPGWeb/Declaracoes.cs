using System.Runtime.InteropServices;
using System.Text;

namespace Mireria.Api.TEF.TEFs.NTKPGWeb
{
    /// <summary>
    /// Calls of the NTK POS library (PTI_DLL.dll) that drives the Wi-Fi payment terminals. A
    /// terminal is named by its id (text); every call gives its result in piRet (a PTI_Retorno).
    /// Strings go as ANSI, booleans as 4-byte values.
    /// </summary>
    public static class Declaracoes
    {
        private const string Biblioteca = "PTI_DLL.dll";

        /// <summary>
        /// Starts the library: automation name and version (40 characters each), capabilities,
        /// log folder, first TCP port, number of terminals, idle message and idle time.
        /// </summary>
        [DllImport(Biblioteca, CharSet = CharSet.Ansi)]
        public static extern void PTI_Init(string pszPOS_Company, string pszPOS_Version, string pszPOS_Capabilities, string pszDataFolder,
            ushort uiTCP_Port, ushort uiMaxTerminals, string pszWaitMsg, ushort uiAutoDiscSec, ref short piRet);

        /// <summary>
        /// Checks for terminals connecting: PTIRET_NEWCONN with the id, model, MAC and serial
        /// number of one that just connected, PTIRET_NONEWCONN when none did.
        /// </summary>
        [DllImport(Biblioteca, CharSet = CharSet.Ansi)]
        public static extern void PTI_ConnectionLoop(StringBuilder pszTerminalId, StringBuilder pszModel, StringBuilder pszMAC, StringBuilder pszSerNo, ref short piRet);

        [DllImport(Biblioteca, CharSet = CharSet.Ansi)]
        public static extern void PTI_CheckStatus(string pszTerminalId, ref ushort piStatus, StringBuilder pszModel, StringBuilder pszMAC, StringBuilder pszSerNo, ref short piRet);

        [DllImport(Biblioteca, CharSet = CharSet.Ansi)]
        public static extern void PTI_Disconnect(string pszTerminalId, ushort uiPwrDelay, ref short piRet);

        [DllImport(Biblioteca, CharSet = CharSet.Ansi)]
        public static extern void PTI_Display(string pszTerminalId, string pszMsg, ref short piRet);

        [DllImport(Biblioteca, CharSet = CharSet.Ansi)]
        public static extern void PTI_WaitKey(string pszTerminalId, short uiTimeOutSec, ref short piKey, ref short piRet);

        [DllImport(Biblioteca, CharSet = CharSet.Ansi)]
        public static extern void PTI_ClearKey(string pszTerminalId, ref short piRet);

        [DllImport(Biblioteca, CharSet = CharSet.Ansi)]
        public static extern void PTI_StartMenu(string pszTerminalId, ref short piRet);

        [DllImport(Biblioteca, CharSet = CharSet.Ansi)]
        public static extern void PTI_AddMenuOption(string pszTerminalId, string pszOption, ref short piRet);

        /// <summary>
        /// Shows the menu built with PTI_StartMenu/PTI_AddMenuOption; piSelection gets the
        /// zero-based position of the chosen option.
        /// </summary>
        [DllImport(Biblioteca, CharSet = CharSet.Ansi)]
        public static extern void PTI_ExecMenu(string pszTerminalId, string pszPrompt, short uiTimeOutSec, ref short piSelection, ref short piRet);

        /// <summary>
        /// Asks for typed data on the terminal; pszData gets what was typed.
        /// </summary>
        [DllImport(Biblioteca, CharSet = CharSet.Ansi)]
        public static extern void PTI_GetData(string pszTerminalId, string pszPrompt, string pszFormat, short uiLenMin, short uiLenMax,
            bool fFromLeft, bool fAlpha, bool fMask, short uiTimeOutSec, StringBuilder pszData, short uiCaptureLine, ref short piRet);

        [DllImport(Biblioteca, CharSet = CharSet.Ansi)]
        public static extern void PTI_Print(string pszTerminalId, string pszText, ref short piRet);

        [DllImport(Biblioteca, CharSet = CharSet.Ansi)]
        public static extern void PTI_PrnFeed(string pszTerminalId, ref short piRet);

        [DllImport(Biblioteca, CharSet = CharSet.Ansi)]
        public static extern void PTI_PrnSymbolCode(string pszTerminalId, string pszMsg, int iSymbology, ref short piRet);

        /// <summary>
        /// Starts a payment operation (32 administrative, 33 sale, 34 reversal); its parameters
        /// follow with PTI_EFT_AddParam and PTI_EFT_Exec runs it.
        /// </summary>
        [DllImport(Biblioteca, CharSet = CharSet.Ansi)]
        public static extern void PTI_EFT_Start(string pszTerminalId, int iOper, ref short piRet);

        [DllImport(Biblioteca, CharSet = CharSet.Ansi)]
        public static extern void PTI_EFT_AddParam(string pszTerminalId, int iParam, string pszValue, ref short piRet);

        [DllImport(Biblioteca, CharSet = CharSet.Ansi)]
        public static extern void PTI_EFT_Exec(string pszTerminalId, ref short piRet);

        /// <summary>
        /// Copies a PRI_OperacoesParametros item of the last operation into pszValue (at most
        /// uiBufLen characters).
        /// </summary>
        [DllImport(Biblioteca, CharSet = CharSet.Ansi)]
        public static extern void PTI_EFT_GetInfo(string pszTerminalId, int iInfo, int uiBufLen, StringBuilder pszValue, ref short piRet);

        [DllImport(Biblioteca, CharSet = CharSet.Ansi)]
        public static extern void PTI_EFT_PrintReceipt(string pszTerminalId, int iCopies, ref short piRet);

        [DllImport(Biblioteca, CharSet = CharSet.Ansi)]
        public static extern void PTI_EFT_Confirm(string pszTerminalId, int iStatus, ref short piRet);
    }
}
