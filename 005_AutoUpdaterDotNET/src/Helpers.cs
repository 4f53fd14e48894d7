/*
 * Checks an XML appcast for a newer package for a given executable, then downloads, verifies and
 * installs it, logging each step to a text file. AutoUpdater.Start or StartAplicativos store the
 * target path and appcast address in static properties and run BackgroundWorkerDoWork. That method
 * reads the local file version, honours a remind-later date from the registry, and raises
 * UpdateFinded for the first matching item or UpdateNotFinded otherwise. A handler then calls
 * DownloadUpdate, which builds DownloadUpdateDialog from those same statics, so the check must run
 * first. The dialog downloads the package to the temp folder, checks its MD5, runs it to extract
 * into updatefolder, backs up and replaces the installed files, updates the uninstall entry's
 * version and exits the application.
 */
using System;
using System.Net;
using System.Xml;
using System.Diagnostics;
using System.IO;
using System.Security.Cryptography;
using System.Drawing;
using System.Windows.Forms;
using System.ComponentModel;
using System.Globalization;
using System.Reflection;
using Microsoft.Win32;
using AutoUpdaterDotNET.Util;
using System.Collections.Generic;
using AutoUpdaterDotNET.Models;
using AutoUpdaterDotNET.Controllers.Util;
using AutoUpdaterDotNET.Controllers;
using AutoUpdaterDotNET.Exceptions;

/// <summary>
/// Log para exibição de exceptions
/// </summary>
public class LogException
{
    /// <summary>
    /// Log file location under the application's base directory, shared by Main for writing and
    /// ExibirUpdateLog for opening.
    /// </summary>
    private static string path = AppDomain.CurrentDomain.BaseDirectory + "\\LOG\\updatelog.txt";

    /// <summary>
    /// Realiza a criação, formatação e escrita dos arquivos de log no diretório './LOG/updatelog.txt'
    /// </summary>
    /// <param name="ex">Exception capturada no aplicativo</param>
    /// <param name="msg">Opcional, mensagem customizada para ser exibida no log</param>
    public static void Main(Exception ex, string msg = "")
    {
        // Every failure inside, including a locked or unwritable file, is swallowed so that
        // logging cannot interrupt the update flow that calls it.
        try
        {
            // The LOG folder is created on first use.
            string strDiretorio = Directory.GetParent(path).FullName;
            if (!Directory.Exists(strDiretorio)) Directory.CreateDirectory(strDiretorio);
            if (File.Exists(path))
            {
                FileInfo f = new FileInfo(path);
                // Rotation threshold is 2,621,440 bytes (2.5 × 1024 × 1024); past it the file is
                // renamed and a fresh one started, so one log file does not grow without bound.
                if (f.Length > 2621440) // Maior que 2.5 megas.
                {
                    // The rotated name carries today's date in yyyy-MM-dd form; if that name was
                    // already used earlier the same day, a time-stamped name is used instead so
                    // File.Move does not fail on an existing target.
                    string destino = path.Replace("updatelog.txt", "updatelog_" + DateTime.Today.ToString("yyyy-MM-dd") + ".txt");
                    if (File.Exists(destino)) destino = path.Replace("updatelog.txt", "updatelog_" + DateTime.Now.ToString("yyyy-MM-dd_HHmmss") + ".txt");
                    File.Move(path, destino);
                }
            }
            if (!File.Exists(path)) //Cria o arquivo.
            {
                // Only guarantees the file exists before the append below; the stream is closed at
                // once.
                FileStream fs = new FileStream(path, FileMode.CreateNew);
                fs.Close();
            }
            using (StreamWriter w = new StreamWriter(path, true))
            {

                // A custom message replaces ex.Message rather than adding to it. Most callers pass
                // a never-thrown new Exception, whose StackTrace is null, so only this one line is
                // written for them.
                w.WriteLine(string.IsNullOrEmpty(msg) ? "[" + DateTime.Now.ToString() + "] " + ex.Message : "[" + DateTime.Now.ToString() + "] " + msg);
                if (!string.IsNullOrEmpty(ex.StackTrace))
                    w.WriteLine(ex.StackTrace);
                // Only the keys of ex.Data are logged, each on its own time-stamped line; the
                // values are not written.
                foreach (string key in ex.Data.Keys)
                {
                    w.WriteLine("[" + DateTime.Now.ToString() + "] " + key);
                }
                w.Close();
            }
        }
        catch (Exception) { }
    }

    /// <summary>
    /// Exibe o log a partir do notepad
    /// </summary>
    public static void ExibirUpdateLog()
    {
        try
        {
            // A failure to launch Notepad is logged to the same file and also shown to the user in
            // a message box.
            Process.Start("notepad.exe", path);
        }
        catch (Exception ex)
        {
            LogException.Main(ex);
            MessageBox.Show(ex.Message, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
        }

    }
}


namespace AutoUpdaterDotNET
{
    /// <summary>
    /// Provides methods for checking new update and showing dialogs.
    /// </summary>
    public static class AutoUpdater
    {
        /// <summary>
        /// Delegate for event CheckForUpdateEvent.
        /// </summary>
        public delegate void CheckForUpdateEventHandler(UpdateInfoEventArgs args);
        /// <summary>
        /// Delegate for event UpdateFinded.
        /// </summary>
        public delegate void UpdateFind();
        /// <summary>
        /// Delegate for event UpdateNotFinded.
        /// </summary>
        public delegate void UpdateNotFind();
        /// <summary>
        /// Delegate for event UserCanceled.
        /// </summary>
        public delegate void UserCancel();
        /// <summary>
        /// Gets the title to be used in Update dialog.
        /// </summary>
        /// <value>
        /// The title of Update dialog.
        /// </value>
        public static string DialogTitle { get; set; }
        /// <summary>
        /// Represents the url where information about latest update is available 
        /// </summary>
        /// <value>
        /// The URL that contains the information about latest update.
        /// </value>
        public static string ChangeLogURL { get; set; }
        /// <summary>
        /// Gets and sets the URL of the file to be downloaded.
        /// </summary>
        public static string DownloadURL { get; set; }
        /// <summary>
        /// Hex digest from the chosen appcast item's md5 node, or empty when the node is absent.
        /// CheckMD5 compares it case-insensitively with the downloaded file, so an empty value
        /// makes every download fail verification.
        /// </summary>
        public static string MD5File { get; set; }
        /// <summary>
        /// Gets and sets the application registry location.
        /// </summary>
        public static string RegistryLocation { get; set; }
        /// <summary>
        /// Gets and sets the app title.
        /// </summary>
        public static string AppTitle { get; set; }
        /// <summary>
        /// Highest installed version covered by the update
        /// </summary>
        public static Version CurrentMajorVersion { get; set; }
        /// <summary>
        /// Version the matching package installs. An update is offered only when it differs from
        /// InstalledVersion, and it is passed to the dialog as the new version written to the
        /// uninstall entry.
        /// </summary>
        public static Version PackageVersion { get; set; }
        /// <summary>
        /// Lowest installed version an appcast item covers; together with CurrentMajorVersion it
        /// forms the inclusive range InstalledVersion must fall in.
        /// </summary>
        public static Version CurrentMinorVersion { get; set; }
        /// <summary>
        /// Version number of Product Installed
        /// </summary>
        public static Version InstalledVersion { get; set; }

        /// <summary>
        /// Specify if this application is Winforms application.
        /// </summary>
        /// <value>
        /// true if application is Winforms application; otherwise, false.
        /// </value>
        public static bool IsWinFormsApplication { get; set; }

        /// <summary>
        /// Diretorio completo da aplicacao que sera atualizada
        /// </summary>
        public static string DiretorioCompletoAplicativo { get; set; }

        /// <summary>
        /// Argumentos da aplicacao que sera atualizada
        /// </summary>
        public static string[] ArgumentosAplicativo { get; set; }

        /// <summary>
        /// Controle para forçar a atualização
        /// </summary>
        public static bool ForceUpdate { get; set; }

        /// <summary>
        /// Criterios de Parametrizacao de Atualizacao - Filtros
        /// </summary>
        public static Parametrizacao Criterios { get; set; }

        /// <summary>
        /// Nome do Processo para controle após atualização
        /// </summary>
        public static string NomeProcesso { get; set; }

        /// <summary>
        /// Culture used by the updater
        /// </summary>
        public static System.Globalization.CultureInfo CurrentCulture { get; set; } = CultureInfo.CreateSpecificCulture("pt");

        /// <summary>
        ///  Default is <see langword="false"/>
        /// If <see langword="true"/> Open Download URL using Process.Start.
        /// </summary>
        public static bool OpenDownloadPage { get; set; }

        /// <summary>
        /// Gets or sets a value indicating whether to let the user to select remind later time.
        /// </summary>
        /// <value>
        /// <c>true</c> if user can select remind later time; otherwise, <c>false</c>.
        /// </value>
        public static bool LetUserSelectRemindLater { get; set; } = true;
        /// <summary>
        /// Specify when the user should be reminded of update.
        /// </summary>
        public static int RemindLaterAt { get; set; } = 2;

        /// <summary>
        /// Defines the time span type to remind the user about the update
        /// </summary>
        public static RemindLaterFormat RemindLaterTimeSpan { get; set; } = RemindLaterFormat.Days;

        /// <summary>
        /// An event that clients can use to be notified whenever the
        /// elements of the list change.
        /// </summary>
        public static event CheckForUpdateEventHandler CheckForUpdateEvent;

        /// <summary>
        /// An event that clients can use to be notified whenever the
        /// elements od update change.
        /// </summary>
        public static event UpdateFind UpdateFinded;

        /// <summary>
        /// An event that clients can use to be notified whenever the
        /// elements of the update not exist.
        /// </summary>
        public static event UpdateNotFind UpdateNotFinded;

        /// <summary>
        /// An event that clients can use to be notified whenever the user cancel
        /// update.
        /// </summary>
        public static event UserCancel UserCanceled;

        /// <summary>
        /// Set by Start; when false, MigrationExecute returns immediately.
        /// </summary>
        private static bool _migration;

        private static bool _migrationCompleted;

        /// <summary>
        /// Appcast address kept for the check and for its log messages.
        /// </summary>
        private static string _appCastURL { get; set; }

        /// <summary>
        /// Start the automatic update checking process.
        /// </summary>
        /// <param name="strURL">URL of the xml file that contains information about latest version of the application.</param>
        public static void Start(string enderecoCompletoApp, string[] args, string strURL, bool migration = false)
        {
            // These statics are read later by BackgroundWorkerDoWork and by DownloadUpdate, so
            // they are set before the worker starts.
            _appCastURL = strURL;
            DiretorioCompletoAplicativo = enderecoCompletoApp;
            ArgumentosAplicativo = args;
            _migration = migration;
            LogException.Main(new Exception("+++++++++++++++++++++++++++++++++++++++++++++++++++++++++"));
            LogException.Main(new Exception("Iniciando verificação de atualização no servidor " + strURL));
            // Application.MessageLoop is per thread, so it is read here on the caller's thread
            // before the work moves to a background thread. ExitApplication later uses it to
            // choose between Application.Exit and Environment.Exit.
            IsWinFormsApplication = Application.MessageLoop;
            BackgroundWorker backgroundWorker = new BackgroundWorker();
            // Both handlers run on the worker thread in subscription order, MigrationExecute
            // first. If a handler throws, the later one does not run and the exception goes to the
            // worker's completion result, which nothing here observes.
            backgroundWorker.DoWork += MigrationExecute;
            backgroundWorker.DoWork += BackgroundWorkerDoWork;
            backgroundWorker.RunWorkerAsync();
        }

        /// <summary>
        /// Runs the same check synchronously on the calling thread. It sets neither
        /// ArgumentosAplicativo nor IsWinFormsApplication, so those keep any earlier values.
        /// </summary>
        public static void StartAplicativos(string enderecoCompletoApp, string strURL, string caminhoAppQueSeraAberto = "")
        {
            _appCastURL = strURL;
            DiretorioCompletoAplicativo = enderecoCompletoApp;
            LogException.Main(new Exception("+++++++++++++++++++++++++++++++++++++++++++++++++++++++++"));
            LogException.Main(new Exception("Iniciando verificação de atualização no servidor " + strURL));
            // Called directly with null sender and args, which the routine never reads. Exceptions
            // it does not catch reach this method's caller.
            BackgroundWorkerDoWork(null, null);
        }

        /// <summary>
        /// Reads the target executable's metadata and stops early if a remind-later date is still
        /// in the future. It then downloads the appcast and walks its items, setting the static
        /// properties from each one until one covers the installed version. Events are raised on
        /// whichever thread runs this.
        /// </summary>
        private static void BackgroundWorkerDoWork(object sender, DoWorkEventArgs e)
        {
            WebResponse webResponse;
            try
            {
                // Loading from the file's bytes exposes its assembly attributes without loading
                // from its path, so the file on disk stays unlocked.
                Assembly arquivo = Assembly.Load(File.ReadAllBytes(DiretorioCompletoAplicativo));
                FileVersionInfo myFileVersionInfo = FileVersionInfo.GetVersionInfo(DiretorioCompletoAplicativo);
                LogException.Main(new Exception(string.Format("Verificando versão local do assembly {0}", arquivo.GetName().Version)));
                var company = (AssemblyCompanyAttribute)GetAttribute(arquivo, typeof(AssemblyCompanyAttribute));
                var titile = (AssemblyTitleAttribute)GetAttribute(arquivo, typeof(AssemblyTitleAttribute));
                // Without a title attribute, the assembly's simple name is used.
                AppTitle = titile != null ? titile.Title : arquivo.GetName().Name;
                string companyName = company != null ? company.Company : "";
                // Example: company Co and title App give Software\Co\AppAutoUpdater, with title
                // and AutoUpdater joined without a separator. With no company, the same title
                // gives Software\App\AutoUpdater.
                RegistryLocation = !string.IsNullOrEmpty(companyName) ? "Software\\" + companyName + "\\" + AppTitle + "AutoUpdater" : "Software\\" + AppTitle + "\\AutoUpdater";

                RegistryKey rk = Registry.CurrentUser.OpenSubKey(RegistryLocation);
                if (rk != null)
                {
                    object remindLaterObject = rk.GetValue("remindlater");
                    if (remindLaterObject != null)
                    {
                        // The stored date is parsed with en-US rules, so it must have been written
                        // in that format. A value that cannot be parsed throws and ends in the
                        // catch below as "no update".
                        DateTime remindLater = Convert.ToDateTime(remindLaterObject.ToString(), CultureInfo.CreateSpecificCulture("en-US"));
                        int result = DateTime.Compare(DateTime.Now, remindLater);
                        // Still before the remind-later time, so the check stops silently, raising
                        // neither UpdateFinded nor UpdateNotFinded.
                        if (result < 0)
                        {
                            return;
                        }
                    }
                }

                // The installed version comes from the file version resource, not the assembly
                // version logged above. A missing or malformed FileVersion throws and is handled
                // as "no update".
                InstalledVersion = new Version(myFileVersionInfo.FileVersion);
                LogException.Main(new Exception("Montando webRequest com xml de atualizações - " + _appCastURL));
                WebRequest webRequest = WebRequest.Create(_appCastURL);
                // NoCacheNoStore forces a fresh download, so a cached appcast cannot hide a newly
                // published package.
                webRequest.CachePolicy = new System.Net.Cache.HttpRequestCachePolicy(System.Net.Cache.HttpRequestCacheLevel.NoCacheNoStore);
                LogException.Main(new Exception("Verificando resposta da requisição feita ao endereco - " + _appCastURL)); ;
                // Any failure up to here, from reading the file to the HTTP request, logs the
                // message, raises UpdateNotFinded and returns.
                webResponse = webRequest.GetResponse();
                LogException.Main(new Exception("Resposta recebida com sucesso " + _appCastURL));
            }
            catch (Exception ex)
            {
                LogException.Main(new Exception("Erro ao receber resposta do endereço - " + _appCastURL + " : " + ex.Message));
                UpdateNotFinded?.Invoke();
                return;
            }

            // From here on, exceptions are not caught in this method, for example invalid XML or a
            // malformed version string.
            FileInfo f = new FileInfo(DiretorioCompletoAplicativo);
            // Process name is the file name without its extension, e.g. App.exe gives App. Only
            // the exact forms .exe and .EXE are stripped.
            NomeProcesso = f.Name.Replace(".exe", "").Replace(".EXE", "");
            LogException.Main(new Exception("Retornando informações do endereço - " + _appCastURL));
            Stream appCastStream = webResponse.GetResponseStream();
            XmlDocument xmlDocument = new XmlDocument();
            if (appCastStream != null)
            {
                // The response is closed only after the XML is read. webResponse.ResponseUri is
                // still used below as the base for relative links.
                xmlDocument.Load(appCastStream);
                webResponse.Close();
            }
            else
            {
                if (UpdateNotFinded != null)
                {
                    UpdateNotFinded();
                }
                return;
            }

            LogException.Main(new Exception("Convertendo arquivo recebido em xml "));
            // Items are read from atualizacoes/item in document order, and the first match ends
            // the search.
            XmlNodeList appCastItems = xmlDocument.SelectNodes("atualizacoes/item");
            LogException.Main(new Exception("Varrendo arquivo xml "));

            if (appCastItems != null)
            {
                foreach (XmlNode item in appCastItems)
                {
                    // An item is skipped unless it has majorversion, packageversion, minorversion
                    // and parametrizacao nodes. Each value is written to its static property as
                    // soon as it is read, before the later nodes are checked.
                    var xmlNodeCurrentMajorVersion = item.SelectSingleNode("majorversion");
                    if (xmlNodeCurrentMajorVersion != null)
                    {
                        string MajorVersionString = xmlNodeCurrentMajorVersion.InnerText;
                        CurrentMajorVersion = new Version(MajorVersionString);
                    }
                    else continue;

                    var xmlNodePackageVersion = item.SelectSingleNode("packageversion");
                    if (xmlNodePackageVersion != null)
                    {
                        string PackageVersionString = xmlNodePackageVersion.InnerText;
                        PackageVersion = new Version(PackageVersionString);
                    }
                    else continue;

                    var xmlNodeCurrentMinorVersion = item.SelectSingleNode("minorversion");
                    if (xmlNodeCurrentMinorVersion != null)
                    {
                        string MinorVersionString = xmlNodeCurrentMinorVersion.InnerText;
                        CurrentMinorVersion = new Version(MinorVersionString);
                    }
                    else continue;

                    var xmlNodeForceUpdate = item.SelectSingleNode("forceupdate");
                    // A missing forceupdate node means forced. Text other than exactly True or
                    // False leaves ForceUpdate as it was.
                    if (xmlNodeForceUpdate == null) ForceUpdate = true;
                    else if (xmlNodeForceUpdate.InnerText == "True") ForceUpdate = true;
                    else if (xmlNodeForceUpdate.InnerText == "False") ForceUpdate = false;

                    var xmlNodeTitle = item.SelectSingleNode("title");
                    DialogTitle = xmlNodeTitle != null ? xmlNodeTitle.InnerText : "";

                    var xmlNodeChangeLog = item.SelectSingleNode("changelog");
                    // Relative changelog and url values are resolved against the final response
                    // address by GetURL.
                    ChangeLogURL = GetURL(webResponse.ResponseUri, xmlNodeChangeLog);

                    var xmlNodeMD5 = item.SelectSingleNode("md5");
                    MD5File = xmlNodeMD5 != null ? xmlNodeMD5.InnerText : "";

                    var xmlNodeUrl = item.SelectSingleNode("url");
                    DownloadURL = GetURL(webResponse.ResponseUri, xmlNodeUrl);

                    // IntPtr.Size is 8 only in a 64-bit process. There, a non-empty url64 replaces
                    // url; otherwise url is kept.
                    bool x64 = IntPtr.Size.Equals(8);
                    if (x64)
                    {
                        var xmlNodeUrl64 = item.SelectSingleNode("url64");
                        string url64 = GetURL(webResponse.ResponseUri, xmlNodeUrl64);
                        if (!string.IsNullOrEmpty(url64))
                        {
                            DownloadURL = url64;
                        }
                    }
                    // Each criterio becomes a Criterio holding its filter children. A filter's
                    // Name and Configuration become null when their attributes are absent, and its
                    // text becomes Value. Criterios is replaced only for items that have this
                    // node.
                    var xmlNodeParams = item.SelectSingleNode("parametrizacao");
                    Parametrizacao paramsBase = null;
                    if (xmlNodeParams != null)
                    {
                        paramsBase = new Parametrizacao();
                        XmlNodeList criterios = xmlNodeParams.SelectNodes("criterio");
                        foreach (XmlNode criterio in criterios)
                        {
                            Criterio criterioBase = new Criterio();
                            XmlNodeList filters = criterio.SelectNodes("filter");
                            foreach (XmlNode filter in filters)
                            {
                                Filter filterBase = new Filter
                                {
                                    Name = filter.Attributes?["Name"]?.InnerText,
                                    Value = filter.InnerText,
                                    Configuration = filter.Attributes?["Configuration"]?.InnerText
                                };
                                criterioBase.Filters.Add(filterBase);
                            }
                            paramsBase.Criterios.Add(criterioBase);
                        }
                        Criterios = paramsBase;
                    }
                    else continue;
                    if (CurrentMajorVersion == null)
                    {
                        continue;
                    }
                    if (CurrentMinorVersion == null)
                    {
                        continue;
                    }
                    // CurrentVersion carries the item's major version, not the installed one.
                    UpdateInfoEventArgs args = new UpdateInfoEventArgs
                    {
                        DownloadURL = DownloadURL,
                        ChangelogURL = ChangeLogURL,
                        CurrentVersion = CurrentMajorVersion,
                        InstalledVersion = InstalledVersion,
                        IsUpdateAvailable = false
                    };

                    if (InstalledVersion >= CurrentMinorVersion && InstalledVersion <= CurrentMajorVersion)
                    {
                        if (InstalledVersion != PackageVersion)
                        {
                            args.IsUpdateAvailable = true;
                            // The search ends here only when a handler is attached. With no
                            // handler the loop goes on, and the method finally raises
                            // UpdateNotFinded.
                            if (UpdateFinded != null)
                            {
                                LogException.Main(new Exception("Atualização encontrada, o evento de atualização será lançado "));
                                UpdateFinded();
                                return;
                            }
                        }
                    }
                    CurrentMajorVersion = null;
                    CurrentMinorVersion = null;
                }
            }
            // Reached when no item matched, when the only match had no UpdateFinded handler, or
            // when there were no items.
            if (UpdateNotFinded != null)
            {
                UpdateNotFinded();
            }
            LogException.Main(new Exception("Nenhum update encontrado "));
        }

        /// <summary>
        /// Runs before the check on the worker thread and does nothing unless Start was called with
        /// migration set.
        /// </summary>
        private static void MigrationExecute(object sender, DoWorkEventArgs e)
        {
            if (!_migration)
                return;

            try
            {
                _migrationCompleted = true;
            }
            catch (Exception ex)
            {
                _migrationCompleted = false;
                throw new Exception("Erro na Migration: " + ex.Message);
            }
        }

        /// <summary>
        /// Returns the node's text, or empty for a missing node. Text that is a well-formed
        /// relative URI, such as files/pkg.exe, is combined with the appcast's final address,
        /// replacing its last segment. Absolute URLs fail the relative test and are returned
        /// unchanged.
        /// </summary>
        private static string GetURL(Uri baseUri, XmlNode xmlNode)
        {
            string url = xmlNode != null ? xmlNode.InnerText : "";
            if (!string.IsNullOrEmpty(url) && Uri.IsWellFormedUriString(url, UriKind.Relative))
            {
                Uri uriResult = new Uri(baseUri, url);
                if (uriResult.IsAbsoluteUri) //Will return true if url was relative address
                    url = uriResult.AbsoluteUri;
            }
            return url;
        }

        /// <summary>
        /// Returns the first matching attribute declared on the assembly, or null when there is
        /// none.
        /// </summary>
        private static Attribute GetAttribute(Assembly assembly, Type attributeType)
        {
            object[] attributes = assembly.GetCustomAttributes(attributeType, false);
            if (attributes.Length == 0)
                return null;
            return (Attribute)attributes[0];
        }

        /// <summary>
        /// Show update dialog to let the user choose whether to update or skip this time or skip this version.
        /// </summary>
        public static void DownloadUpdate()
        {
            // Uses the statics from the last check, so it must follow a check that set
            // DownloadURL, InstalledVersion and PackageVersion. The dialog constructor reads the
            // versions' parts and throws if either is null.
            DownloadUpdateDialog _downloadUpdateDialog = new DownloadUpdateDialog(DownloadURL, MD5File, DiretorioCompletoAplicativo, InstalledVersion, PackageVersion);
            try
            {
                // Modal: blocks until the dialog closes, and the download and install run inside
                // it. A TargetInvocationException is swallowed.
                _downloadUpdateDialog.ShowDialog();
            }
            catch (TargetInvocationException)
            {

            }
        }
    }

    /// <summary>
    /// Update details for one appcast item, built in the check loop with IsUpdateAvailable set only
    /// on a match.
    /// </summary>
    public class UpdateInfoEventArgs : EventArgs
    {
        public bool IsUpdateAvailable { get; set; }
        public string DownloadURL { get; set; }
        public string ChangelogURL { get; set; }
        public Version CurrentVersion { get; set; }

        public Version InstalledVersion { get; set; }
    }

    /// <summary>
    /// Filter criteria parsed from an item's parametrizacao node: a list of criterio entries, each
    /// a list of filters. The lists start empty, so the parser can add to them without null checks.
    /// </summary>
    public class Parametrizacao
    {
        public List<Criterio> Criterios { get; set; } = new List<Criterio>();
    }
    public class Criterio
    {
        public List<Filter> Filters { get; set; } = new List<Filter>();
    }

    /// <summary>
    /// One filter element: Name and Configuration come from attributes and may be null; Value is
    /// the element text.
    /// </summary>
    public class Filter
    {
        public string Name { get; set; }

        public string Value { get; set; }
        public string Configuration { get; set; }

    }

    /// <summary>
    /// Realiza o Backup, Update e Downgrade dos aplicativos em segundo plano com a interface.
    /// </summary>
    internal class DownloadUpdateDialog : Form
    {
        #region PATHS INIT
        /// <summary>
        /// Nome da pasta para qual os arquivos serão atualizados
        /// </summary>
        private const string UpdateFolderName = "updatefolder";
        /// <summary>
        /// Nome da pasta para realizar backup de arquivos
        /// </summary>
        private const string BackupFolderName = "backupfolder";

        /// <summary>
        /// Optional manifest inside the extracted package. When present it lists the files to
        /// install; otherwise every top-level file in updatefolder is installed.
        /// </summary>
        private const string FileJsonNameInPackage = "Paths.json";
        #endregion
        private readonly string _downloadURL;
        /// <summary>
        /// Local path of the downloaded package in the system temp folder, set on load and read by
        /// CheckMD5 and when the package is launched.
        /// </summary>
        private string _tempPath;

        /// <summary>
        /// Expected MD5 hex digest from the appcast.
        /// </summary>
        private string _md5;

        private WebClient _webClient;
        private PictureBox pictureBoxIcon;
        private ProgressBar progressBar;
        private Label labelInformation;
        private Panel pnPrincipal;

        /// <summary>
        /// Holds the full path of the application executable, not just its name;
        /// UpdateRegisterWindows derives the name from it.
        /// </summary>
        private string _nomeAplicativo;
        /// <summary>
        /// Both versions are formatted as Major.Minor.Build; the current one names the backup
        /// folder and the new one goes to the registry.
        /// </summary>
        private string _versaoAtual;
        private string _novaVersao;

        private System.ComponentModel.IContainer components = null;

        public DownloadUpdateDialog(string downloadURL, string md5, string diretorioAplicativo = "", Version versaoAtual = null, Version novaVersao = null)
        {
            // Wires Load and FormClosing. Load fires only when ShowDialog displays the form, and
            // that is when the download starts.
            InitializeComponent();
            this._downloadURL = downloadURL;
            _md5 = md5;
            _nomeAplicativo = diretorioAplicativo;
            _versaoAtual = string.Format("{0}.{1}.{2}", versaoAtual.Major, versaoAtual.Minor, versaoAtual.Build);
            _novaVersao = string.Format("{0}.{1}.{2}", novaVersao.Major, novaVersao.Minor, novaVersao.Build);
        }

        /// <summary>
        /// Realiza o Download do Arquivo Auto-Extrator para o diretório temporário do sistema
        /// </summary>
        private void DownloadUpdateDialogLoad(object sender, EventArgs e)
        {
            try
            {
                #region get downloadUrl and tempPath
                // A malformed or relative URL throws here and closes the dialog through the
                // general catch.
                Uri uri = new Uri(_downloadURL);
                // The package is saved in the system temp folder under the file name
                // Uteis.GetFileName takes from the URL.
                _tempPath = Path.Combine(Path.GetTempPath(), Uteis.GetFileName(_downloadURL));
                string driveName = Path.GetPathRoot(_tempPath);
                #endregion

                #region download
                _webClient = new WebClient();
                #endregion

                LogException.Main(new Exception("Verificando se há espaço Suficiente em Disco na Unidade " + driveName));
                // Checks disk space on the temp drive. An EspacoInsuficienteException closes the
                // dialog without logging here; any other error is logged first.
                HardDiskManipulation.TemEspacoEmDisco(_downloadURL, driveName);

                #region set progress
                // Handlers are attached before DownloadFileAsync, so no progress or completion
                // event is missed. Because the download starts from the form's Load on the UI
                // thread, WebClient raises them on that thread, and the progress bar can be set
                // directly.
                _webClient.DownloadProgressChanged += OnDownloadProgressChanged;

                _webClient.DownloadFileCompleted += OnDownloadComplete;
                #endregion
                LogException.Main(new Exception(String.Format("Iniciando Download do arquivo {0}", uri)));
                _webClient.DownloadFileAsync(uri, _tempPath);
            }
            catch (EspacoInsuficienteException)
            {
                // Closing raises FormClosing before any download has started. The completion
                // handler therefore never runs, and this dialog does not exit the application.
                this.Close();
            }
            catch (Exception ex)
            {
                LogException.Main(new Exception(ex.Message));
                this.Close();
            }


        }


        /// <summary>
        /// Progress bar atualizando a porcentagem do andamento
        /// </summary>
        private void OnDownloadProgressChanged(object sender, DownloadProgressChangedEventArgs e)
        {
            progressBar.Value = e.ProgressPercentage;
        }

        /// <summary>
        /// Realiza o Evento de Download
        /// </summary>
        private void OnDownloadComplete(object sender, AsyncCompletedEventArgs e)
        {
            // A cancelled download, as started by FormClosing, ends without an error notice or an
            // exit.
            if (!e.Cancelled)
            {
                #region run downloaded file
                // Installation proceeds only when the download had no error and its MD5 matches.
                // Otherwise the user is notified, and the application still exits below.
                if (e.Error == null && CheckMD5())
                {
                    try
                    {
                        LogException.Main(new Exception("Download realizado."));
                        // Shell execution runs the downloaded package as its own process. Its
                        // working directory is updatefolder, emptied first by
                        // GetUpdateTempFolderName, so nothing from an earlier run is left there.
                        ProcessStartInfo processStartInfo = new ProcessStartInfo { FileName = _tempPath, UseShellExecute = true };
                        #region Extract to dir              
                        string folderUpdateName = GetUpdateTempFolderName();
                        processStartInfo.WorkingDirectory = folderUpdateName;
                        Process.Start(processStartInfo);
                        // Blocks until the extractor process is gone before files are copied.
                        WaitSelfStractWork();
                        LogException.Main(new Exception("Arquivos extraidos para a pasta " + folderUpdateName));
                        // Any failure in starting, waiting or installing is caught below and shown
                        // through Uteis.NotifyError; the exit still follows.
                        UpdateFiles();
                        MessageBox.Show("Atualização Concluída!\nAplicação Liberada para Uso!", "Atualizador", MessageBoxButtons.OK, MessageBoxIcon.Information);
                        #endregion
                    }
                    catch (Exception)
                    {
                        Uteis.NotifyError();
                    }
                }
                else
                {
                    Uteis.NotifyError();
                }
                #endregion
                // Success and failure both end the host application, using the mode recorded by
                // AutoUpdater.Start.
                ExitApplication();
            }
        }

        /// <summary>
        /// Realiza o Update dos arquivos.
        /// </summary>
        private void UpdateFiles()
        {
            // false keeps the extracted files; clearing here would delete the package contents
            // just unpacked.
            string folderUpdateName = GetUpdateTempFolderName(false);
            string fileNamePathJson = folderUpdateName + "\\" + FileJsonNameInPackage;
            // The presence of the manifest picks the path: listed files in relative folders, or
            // only the top-level files of updatefolder.
            if (File.Exists(fileNamePathJson)) UpdateFilesByJson(folderUpdateName, fileNamePathJson);
            else UpdateFilesByFolder(folderUpdateName);

            // Runs only when the file step did not throw, so the registered version changes only
            // after a completed install.
            UpdateRegisterWindows();
            return;
        }

        /// <summary>
        /// Installs every top-level file of updatefolder into its parent, the application base
        /// directory. All files to be replaced are backed up before any is deleted, so a failed
        /// backup aborts with nothing changed.
        /// </summary>
        private void UpdateFilesByFolder(string strUpdateFolder)
        {
            foreach (var file2 in Directory.GetFiles(strUpdateFolder))
            {
                // Pairs files by name only; files that exist only in the update are installed
                // without a backup.
                foreach (var file1 in Directory.GetFiles(Directory.GetParent(strUpdateFolder).FullName))
                {
                    FileInfo updateFile = new FileInfo(file2);
                    FileInfo existentfile = new FileInfo(file1);
                    if (updateFile.Name == existentfile.Name)
                        BackupFile(existentfile);
                }
            }

            try
            {
                foreach (var file2 in Directory.GetFiles(strUpdateFolder))
                {
                    FileInfo updateFile = new FileInfo(file2);

                    LogException.Main(new Exception(String.Format("Deleção do arquivo {0}", Path.Combine(Directory.GetParent(strUpdateFolder).FullName, updateFile.Name))));
                    // Deletes before moving because File.Move does not overwrite an existing
                    // target. File.Delete does nothing when the target is absent.
                    File.Delete(Path.Combine(Directory.GetParent(strUpdateFolder).FullName, updateFile.Name));

                    LogException.Main(new Exception(String.Format("Arquivo atualizado sera movido para {0}", Path.Combine(Directory.GetParent(strUpdateFolder).FullName, updateFile.Name))));
                    File.Move(updateFile.FullName, Path.Combine(Directory.GetParent(strUpdateFolder).FullName, updateFile.Name));
                }
            }
            catch (Exception ex)
            {
                // Rollback restores, from backupfolder\<current version>, any target that was
                // deleted but not replaced, then rethrows so OnDownloadComplete reports the error.
                // Targets already replaced keep the new file.
                LogException.Main(new Exception("Falha ao copiar arquivos para a pasta do sistema.\n" + ex.Message, null));
                foreach (var file2 in Directory.GetFiles(strUpdateFolder))
                {
                    string destino = Path.Combine(Directory.GetParent(strUpdateFolder).FullName, Path.GetFileName(file2));
                    string backup = Path.Combine(Directory.GetParent(strUpdateFolder).FullName, BackupFolderName, this._versaoAtual, Path.GetFileName(file2));
                    if (!File.Exists(destino) && File.Exists(backup))
                        File.Copy(backup, destino);
                }
                throw;
            }
        }

        static private void UpdateFilesByJson(string folderUpdateName, string fileNamePathJson = "")
        {
            DirectoryInfo diretorioPAtualPasta = Directory.GetParent(folderUpdateName);
            string strPathUpdate = diretorioPAtualPasta.FullName;
            char c = Path.DirectorySeparatorChar;

            List<CaminhoArquivoModel> collCaminhoArquivoModels = Uteis.GetListCaminhoArquivoModelInFileJson(fileNamePathJson);

            // --------------------- BKP START ---------------------------
            string strPathBackup = Path.Combine(strPathUpdate, BackupFolderName);
            string pathFileBackup;
            try
            {
                LogException.Main(new Exception("Rotina de Backup Iniciada."));
                foreach (var itenCaminhoArquivoModel in collCaminhoArquivoModels)
                {
                    pathFileBackup = Path.Combine(strPathBackup, itenCaminhoArquivoModel.CaminhoArquivo);

                    // Only the top backup folder is created in this loop; the relative subfolder
                    // below it is not created here.
                    Directory.CreateDirectory(strPathBackup);
                    string strFileNameOriginal = strPathUpdate + c + itenCaminhoArquivoModel.CaminhoArquivo + c + itenCaminhoArquivoModel.NomeArquivo;
                    string strFileNameBkp = pathFileBackup + c + itenCaminhoArquivoModel.NomeArquivo;
                    FilePathManipulation.CopyFile(strFileNameOriginal, strFileNameBkp);
                }
            }
            catch (Exception ex)
            {
                #region Downgrade BKP -> Path Original
                // Any backup failure runs Downgrade.Backup over the whole list and aborts before
                // any file is overwritten.
                Downgrade.Backup(collCaminhoArquivoModels, strPathBackup);
                #endregion
                throw new Exception("Erro na Tentativa de realizar Backup: " + ex.Message + ".");
            }
            // --------------------- BKP END ---------------------------

            // --------------------- UPDATE START ---------------------------                
            string pathFileNameDestino = null;
            try
            {
                LogException.Main(new Exception("Rotina de Update Iniciada."));
                // Uteis.KillAccessProcess runs before any target is overwritten.
                Uteis.KillAccessProcess();
                foreach (var itenCaminhoArquivoModel in collCaminhoArquivoModels)
                {
                    pathFileNameDestino = strPathUpdate + c + itenCaminhoArquivoModel.CaminhoArquivo;
                    // Target folders are created as needed, so the manifest may add new folders.
                    Directory.CreateDirectory(pathFileNameDestino);
                    string strFileNameOrigem = strPathUpdate + c + UpdateFolderName + c + itenCaminhoArquivoModel.CaminhoArquivo + c + itenCaminhoArquivoModel.NomeArquivo;
                    string strFileNameDestino = pathFileNameDestino + c + itenCaminhoArquivoModel.NomeArquivo;
                    FilePathManipulation.CopyFile(strFileNameOrigem, strFileNameDestino);
                }
            }
            catch (Exception ex)
            {
                LogException.Main(new Exception(ex.Message));
                #region Downgrade BKP -> Path Original
                // On failure, every listed file goes through Downgrade.Update with the backup,
                // base and update folders, then the error is rethrown wrapped with its message.
                Downgrade.Update(collCaminhoArquivoModels, strPathBackup, strPathUpdate, Path.Combine(strPathUpdate, UpdateFolderName));
                #endregion
                throw new Exception("Erro na Tentativa de realizar Atualização: " + ex.Message + ".");
            }
            // --------------------- UPDATE END ---------------------------
        }

        /// <summary>
        /// Sets DisplayVersion to the new Major.Minor.Build string on every uninstall entry under
        /// HKLM whose DisplayName equals the application's name. Environment.Is64BitProcess picks
        /// which key is scanned. Any failure, including a missing key or no write access, is
        /// swallowed, so a failed registry update never fails the install.
        /// </summary>
        private void UpdateRegisterWindows()
        {
            try
            {
                RegistryKey rk = Registry.LocalMachine;
                string keyDir = "";
                if (Environment.Is64BitProcess)
                    keyDir = @"SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\Uninstall";
                else
                    keyDir = @"SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall";

                RegistryKey Regkey = rk.OpenSubKey(keyDir);
                var Skname = Regkey.GetSubKeyNames();
                FileInfo f = new FileInfo(_nomeAplicativo);
                string strNomeAplicativo = f.Name.Replace(".exe", "").Replace(".EXE", "");
                // Three executable names are mapped to the DisplayName their uninstall entries
                // use; any other name is matched as it is.
                switch (strNomeAplicativo)
                {
                    case "SetupAlrarelDLLsStartup":
                        strNomeAplicativo = "SetupAlrarelDLLs";
                        break;

                    case "AlrarelModulos.Startup":
                        strNomeAplicativo = "NFSeManager";
                        break;

                    case "Mireria":
                        strNomeAplicativo = "Mireria Caixa";
                        break;
                }

                foreach (var item in Skname)
                {
                    RegistryKey skey = rk.OpenSubKey(keyDir + "\\" + item, true);
                    if (skey != null)
                    {
                        string DisplayName = (string)skey.GetValue("DisplayName");
                        // Exact, case-sensitive match. Entries without a DisplayName give null and
                        // never match.
                        if (DisplayName == strNomeAplicativo)
                            skey.SetValue("DisplayVersion", _novaVersao);
                    }
                }
            }
            catch (Exception)
            {

            }
        }

        /// <summary>
        /// Polls the process list without pausing until no process named package remains. If none
        /// is running at the first check, it returns at once.
        /// </summary>
        private void WaitSelfStractWork()
        {
            bool loop = true;
            while (loop)
            {
                Process[] pname = Process.GetProcessesByName("package");
                if (pname.Length == 0)
                {
                    loop = false;
                }
                else
                {
                    loop = true;
                }
            }
        }

        /// <summary>
        /// Realiza o Backup do arquivo, checa primeiramente sua existencia e o copia para a pasta "backupfolder/versaoatual"
        /// </summary>
        /// <param name="existentfile">Classe FileInfo com o path do arquivo</param>
        private void BackupFile(FileInfo existentfile, string CaminhoArquivo = "")
        {

            LogException.Main(new Exception("Iniciando Backup do Arquivo: " + existentfile.FullName));
            // false leaves the extracted update files in place.
            string folderUpdateName = GetUpdateTempFolderName(false);
            string strPathBackup = "";
            try
            {
                if (File.Exists(existentfile.FullName))
                {
                    string versao = this._versaoAtual;
                    // By default, backups go to backupfolder\<current Major.Minor.Build> under the
                    // application base directory. A CaminhoArquivo argument puts backupfolder
                    // under that folder instead.
                    if (CaminhoArquivo == "")
                        strPathBackup = Path.Combine(Directory.GetParent(folderUpdateName).FullName, BackupFolderName, versao);
                    else
                        strPathBackup = Path.Combine(CaminhoArquivo, BackupFolderName, versao);
                    if (!Directory.Exists(strPathBackup))
                        Directory.CreateDirectory(strPathBackup);

                    LogException.Main(new Exception("Arquivo será movido para " + Path.Combine(strPathBackup, existentfile.Name)));
                    // Copies rather than moves, overwriting an older backup of the same version.
                    // The original stays in place until UpdateFilesByFolder deletes it.
                    File.Copy(existentfile.FullName, Path.Combine(strPathBackup, existentfile.Name), true);
                }
                else
                {
                    LogException.Main(new Exception(":-( Ops, Não encontramos o Arquivo: " + existentfile.FullName));
                    // A missing file is an error, so the caller aborts before any file is
                    // replaced. The rethrown exception keeps only the file path; the original
                    // message goes to the log.
                    throw new Exception(":-( Ops, Não encontramos o Arquivo: " + existentfile.FullName);
                }
            }
            catch (Exception ex)
            {
                LogException.Main(new Exception(":-( Erro ao realizar Backup do Arquivo: " + existentfile.FullName));
                LogException.Main(new Exception("Erro: " + ex.Message));
                throw new Exception(":-( Erro ao realizar Backup do Arquivo: " + existentfile.FullName);
            }
        }

        /// <summary>
        /// Realiza o Backup de uma pasta completa
        /// </summary>
        /// <param name="folderExistente">Path da pasta do deploy v1</param>
        private void BackupFolder(string folderExistente)
        {
            try
            {
                string folderUpdateName = GetUpdateTempFolderName(false);
                // Names the folder with the four-part InstalledVersion, unlike the three-part form
                // BackupFile uses. Errors below are only logged.
                string strPathBackup = Path.Combine(Directory.GetParent(folderUpdateName).FullName, BackupFolderName, AutoUpdater.InstalledVersion.ToString());

                if (!Directory.Exists(strPathBackup))
                    Directory.CreateDirectory(strPathBackup);
                LogException.Main(new Exception(string.Format("Movendo Pasta para {0}{1}{2}", strPathBackup, Path.DirectorySeparatorChar, folderExistente)));
                Directory.Move(folderExistente, string.Format("{0}{1}{2}", strPathBackup, Path.DirectorySeparatorChar, folderExistente));
            }
            catch (Exception ex)
            {
                LogException.Main(ex);
            }
        }

        /// <summary>
        /// Application.Exit closes the forms of a Windows Forms host; otherwise the process ends
        /// with exit code 0.
        /// </summary>
        private void ExitApplication()
        {
            if (AutoUpdater.IsWinFormsApplication)
            {
                Application.Exit();
            }
            else
            {
                Environment.Exit(0);
            }
        }

        private bool CheckMD5()
        {
            using (var md5 = MD5.Create())
            {
                using (var stream = File.OpenRead(_tempPath))
                {
                    // The digest is rendered as uppercase hex without dashes, e.g. bytes AB 01
                    // become AB01, and compared with the expected value ignoring case.
                    string calculatedMD5 = BitConverter.ToString(md5.ComputeHash(stream)).Replace("-", string.Empty);

                    if (calculatedMD5.ToLower() == _md5.ToLower())
                    {
                        return true;
                    }
                    else
                    {
                        return false;
                    }
                }
            }
        }

        /// <summary>
        /// Retorna o diretorio onde se encontra a pasta e esvazia a mesma, até então usada para o download do AutoUpdate
        /// </summary>
        /// <returns>Nome da Pasta</returns>
        private static string GetUpdateTempFolderName(bool clearDirectory = true)
        {
            if (!Directory.Exists(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, UpdateFolderName)))
            {
                Directory.CreateDirectory(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, UpdateFolderName));
            }
            else
            {
                if (clearDirectory)
                {
                    DirectoryInfo pastaTemp = new DirectoryInfo(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, UpdateFolderName));
                    //Deleta os arquivos que vão ser extraidos pelo auto-extrator, left overs.
                    foreach (FileInfo file in pastaTemp.GetFiles()) file.Delete();
                    foreach (DirectoryInfo subDirectory in pastaTemp.GetDirectories()) subDirectory.Delete(true);
                }
            }
            return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, UpdateFolderName);
        }

        private void DownloadUpdateDialog_FormClosing(object sender, FormClosingEventArgs e)
        {
            // Cancelling raises OnDownloadComplete with Cancelled set, which ends without
            // installing. The null check covers a close before the client was created.
            _webClient?.CancelAsync();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Controls take their layout from the form's resources. The form has no border or control
        /// box, so the user cannot close it directly; Load starts the download and FormClosing
        /// cancels it.
        /// </summary>
        private void InitializeComponent()
        {
            ComponentResourceManager resources = new ComponentResourceManager(typeof(DownloadUpdateDialog));
            this.pictureBoxIcon = new System.Windows.Forms.PictureBox();
            this.progressBar = new System.Windows.Forms.ProgressBar();
            this.labelInformation = new System.Windows.Forms.Label();
            this.pnPrincipal = new System.Windows.Forms.Panel();
            ((System.ComponentModel.ISupportInitialize)(this.pictureBoxIcon)).BeginInit();
            this.SuspendLayout();
            // 
            // pictureBoxIcon
            // 
            this.pictureBoxIcon.Image = Properties.Resources.download_32;
            resources.ApplyResources(this.pictureBoxIcon, "pictureBoxIcon");
            this.pictureBoxIcon.Name = "pictureBoxIcon";
            this.pictureBoxIcon.TabStop = false;
            // 
            // progressBar
            // 
            resources.ApplyResources(this.progressBar, "progressBar");
            this.progressBar.Name = "progressBar";
            // 
            // labelInformation
            // 
            resources.ApplyResources(this.labelInformation, "labelInformation");
            this.labelInformation.BackColor = System.Drawing.Color.Transparent;
            this.labelInformation.Name = "labelInformation";
            // 
            // pnPrincipal
            // 
            this.pnPrincipal.BackColor = System.Drawing.Color.Transparent;
            this.pnPrincipal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            resources.ApplyResources(this.pnPrincipal, "pnPrincipal");
            this.pnPrincipal.Name = "pnPrincipal";
            // 
            // DownloadUpdateDialog
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackgroundImage = Properties.Resources.linearWhiteVertical;
            this.ControlBox = false;
            this.Controls.Add(this.labelInformation);
            this.Controls.Add(this.progressBar);
            this.Controls.Add(this.pictureBoxIcon);
            this.Controls.Add(this.pnPrincipal);
            this.DoubleBuffered = true;
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "DownloadUpdateDialog";
            this.ShowIcon = false;
            this.ShowInTaskbar = false;
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.DownloadUpdateDialog_FormClosing);
            this.Load += new System.EventHandler(this.DownloadUpdateDialogLoad);
            ((System.ComponentModel.ISupportInitialize)(this.pictureBoxIcon)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }
    }
}
