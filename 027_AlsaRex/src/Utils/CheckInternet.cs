/*
 * Checks connectivity by calling WinINet's InternetGetConnectedState through P/Invoke, so it runs
 * only on Windows.
 */
namespace AlsaRex.Utils
{
    public static class CheckInternet
    {
        /// <summary>
        /// Wi-Net
        /// http://www.pinvoke.net/default.aspx/wininet.internetgetconnectedstate
        /// </summary>
        [System.Runtime.InteropServices.DllImport("wininet.dll")]
        private extern static bool InternetGetConnectedState(out int Description, int ReservedValue);

        public static bool IsConnected()
        {
            int Desc;
            // The connection-flags output is required by the signature but discarded, and only the
            // boolean result is returned.
            return InternetGetConnectedState(out Desc, 0);
        }
    }
}
