using System.Runtime.InteropServices;
using System.Text;

namespace Mireria.Api.TEF.TEFs.Paygoweb
{
    /// <summary>
    /// Calls of the PayGo Web library (PGWebLib.dll) that PaygowebApi and FrmPaygoweb make. Each
    /// returns an E_PWRET code. Strings go as ANSI.
    /// </summary>
    public static class Interop
    {
        private const string Biblioteca = "PGWebLib.dll";

        /// <summary>
        /// Starts the library with its working folder.
        /// </summary>
        [DllImport(Biblioteca, CharSet = CharSet.Ansi)]
        public static extern int PW_iInit(string pszWorkingDir);

        /// <summary>
        /// Opens a transaction of the given E_PWOPER operation; the parameters added next belong to it.
        /// </summary>
        [DllImport(Biblioteca)]
        public static extern int PW_iNewTransac(int bOper);

        [DllImport(Biblioteca, CharSet = CharSet.Ansi)]
        public static extern int PW_iAddParam(int wParam, string pszValue);

        /// <summary>
        /// Runs the open transaction. When it returns PWRET_MOREDATA, vstParam holds
        /// piNumParam items the library asks for (piNumParam goes in as the array's length).
        /// </summary>
        [DllImport(Biblioteca)]
        public static extern int PW_iExecTransac([In, Out] PW_GetData[] vstParam, ref short piNumParam);

        /// <summary>
        /// Copies the value of an E_PWINFO item of the last transaction into pszData, at most
        /// ulDataSize characters with the terminator.
        /// </summary>
        [DllImport(Biblioteca, CharSet = CharSet.Ansi)]
        public static extern int PW_iGetResult(int iInfo, StringBuilder pszData, int ulDataSize);

        [DllImport(Biblioteca, CharSet = CharSet.Ansi)]
        public static extern int PW_iConfirmation(uint ulResult, string pszReqNum, string pszLocRef, string pszExtRef, string pszVirtMerch, string pszAuthSyst);

        /// <summary>
        /// Polls the PIN-pad: PWRET_NOTHING while it works, PWRET_DISPLAY with text to show in
        /// pszDisplay, then its result.
        /// </summary>
        [DllImport(Biblioteca, CharSet = CharSet.Ansi)]
        public static extern int PW_iPPEventLoop(StringBuilder pszDisplay, uint ulDisplaySize);

        [DllImport(Biblioteca)]
        public static extern int PW_iPPAbort();

        // PIN-pad steps for the item of index uiIndex of the last PW_iExecTransac; each is
        // followed by PW_iPPEventLoop.
        [DllImport(Biblioteca)]
        public static extern int PW_iPPGetCard(ushort uiIndex);

        [DllImport(Biblioteca)]
        public static extern int PW_iPPGoOnChip(ushort uiIndex);

        [DllImport(Biblioteca)]
        public static extern int PW_iPPFinishChip(ushort uiIndex);

        [DllImport(Biblioteca)]
        public static extern int PW_iPPConfirmData(ushort uiIndex);

        [DllImport(Biblioteca)]
        public static extern int PW_iPPPositiveConfirmation(ushort uiIndex);

        [DllImport(Biblioteca)]
        public static extern int PW_iPPGenericCMD(ushort uiIndex);

        [DllImport(Biblioteca)]
        public static extern int PW_iPPGetPIN(ushort uiIndex);

        [DllImport(Biblioteca)]
        public static extern int PW_iPPGetData(ushort uiIndex);

        [DllImport(Biblioteca)]
        public static extern int PW_iPPRemoveCard();
    }

    /// <summary>
    /// One option of a PW_GetData menu: the text shown and the value given back for it.
    /// </summary>
    [StructLayout(LayoutKind.Sequential, CharSet = CharSet.Ansi, Pack = 1)]
    public struct PW_TextoMenu
    {
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 41)]
        public string szTextoMenu;
    }

    [StructLayout(LayoutKind.Sequential, CharSet = CharSet.Ansi, Pack = 1)]
    public struct PW_ValorMenu
    {
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 65)]
        public string szValorMenu;
    }

    /// <summary>
    /// One piece of data the library asks for: which E_PWINFO it fills (wIdentificador), its
    /// PWDAT_TYPE, the prompt, menu options or size limits, and a message to show first.
    /// </summary>
    [StructLayout(LayoutKind.Sequential, CharSet = CharSet.Ansi, Pack = 1)]
    public struct PW_GetData
    {
        public ushort wIdentificador;
        public byte bTipoDeDado;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 84)]
        public string szPrompt;
        public byte bNumOpcoesMenu;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 20)]
        public PW_TextoMenu[] vszTextoMenu;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 20)]
        public PW_ValorMenu[] vszValorMenu;
        public byte bItemInicial;
        public byte bTamanhoMinimo;
        public byte bTamanhoMaximo;
        public uint ulTipoEntradaCartao;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 128)]
        public string szMsgPrevia;
    }

    /// <summary>
    /// A result read back from the library: its E_PWINFO name and code and its text.
    /// </summary>
    public class PW_Parameter
    {
        public PW_Parameter(string parameterName, ushort parameterCode, string parameterValue)
        {
            this.parameterName = parameterName;
            this.parameterCode = parameterCode;
            this.parameterValue = parameterValue;
        }

        public string parameterName { get; }
        public ushort parameterCode { get; }
        public string parameterValue { get; }
    }
}
