using System.Reflection;

/// <summary>
/// 039's backup timer, which 019's NFeController and 023's SATController start: it keeps resending the queued
/// XMLs every ten seconds, and a send under way while xunit unloads the test domain hangs the unload under Mono.
/// The test classes that start it stop it at their end (003's, 018's and 025's tests link this file).
/// </summary>
internal static class BackupXmlTimer
{
    public static void Parar() =>
        ((System.Timers.Timer)typeof(XmlAzureBackup.XmlAzureBackupTimer).GetProperty("tm", BindingFlags.NonPublic | BindingFlags.Static).GetValue(null))?.Stop();
}
