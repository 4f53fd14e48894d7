using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Reflection.Emit;
using System.Security.Cryptography;
using System.Text;
using System.Threading;
using System.Windows.Forms;
using Xunit;

namespace AutoUpdaterDotNET.Tests
{
    // AutoUpdater keeps its state in static members, so these tests stay in one class and run one by one.
    public class AutoUpdaterTests
    {
        private static readonly string AppPath = typeof(AutoUpdater).Assembly.Location;
        private static readonly string InstalledVersion = FileVersionInfo.GetVersionInfo(AppPath).FileVersion;

        private static byte[] VersionXml(string packageVersion, string url, string md5)
        {
            return Encoding.UTF8.GetBytes(
                "<atualizacoes><item>" +
                "<minorversion>" + InstalledVersion + "</minorversion>" +
                "<majorversion>99.0.0.0</majorversion>" +
                "<packageversion>" + packageVersion + "</packageversion>" +
                "<forceupdate>False</forceupdate>" +
                "<url>" + url + "</url>" +
                "<md5>" + md5 + "</md5>" +
                "<parametrizacao><criterio><filter Name=\"Loja\">1</filter></criterio></parametrizacao>" +
                "</item></atualizacoes>");
        }

        /// <summary>Runs the update check as a caller does; true/false for the event raised, null for none.</summary>
        private static bool? Check(string url)
        {
            bool? found = null;
            var done = new ManualResetEventSlim();
            AutoUpdater.UpdateFind onFound = () => { found = true; done.Set(); };
            AutoUpdater.UpdateNotFind onNotFound = () => { found = false; done.Set(); };
            AutoUpdater.UpdateFinded += onFound;
            AutoUpdater.UpdateNotFinded += onNotFound;
            try
            {
                AutoUpdater.Start(AppPath, new string[0], url);
                done.Wait(TimeSpan.FromSeconds(30));
                return found;
            }
            finally
            {
                AutoUpdater.UpdateFinded -= onFound;
                AutoUpdater.UpdateNotFinded -= onNotFound;
            }
        }

        [Fact]
        public void UpdateCheck_ReadsTheVersionXmlAndDecides()
        {
            using (var server = new UpdateServer())
            {
                server.Put("novo.xml", VersionXml("99.0.0.0", "pacote.exe", "abc123"));
                server.Put("igual.xml", VersionXml(InstalledVersion, "pacote.exe", "abc123"));

                Assert.Equal(true, Check(server.BaseUrl + "novo.xml"));
                Assert.Equal(server.BaseUrl + "pacote.exe", AutoUpdater.DownloadURL);
                Assert.Equal("abc123", AutoUpdater.MD5File);

                Assert.Equal(false, Check(server.BaseUrl + "igual.xml"));
                // A third check on the same server: the earlier ones gave back their connections.
                Assert.Equal(false, Check(server.BaseUrl + "atualizacoes.xml"));
            }
        }

        [Theory]
        [InlineData(true)]
        [InlineData(false)]
        public void Download_RunsThePackageOnlyWhenItsMd5Matches(bool md5Matches)
        {
            string work = Path.Combine(Path.GetTempPath(), "autoupdater-test-" + Guid.NewGuid().ToString("N"));
            string name = "pacote_" + Guid.NewGuid().ToString("N") + ".exe";
            Directory.CreateDirectory(work);
            try
            {
                string marker = Path.Combine(work, "executado.txt");
                byte[] package = BuildPackage(work, marker);
                string md5 = Md5Hex(md5Matches ? package : new byte[] { 1, 2, 3 });
                using (var server = new UpdateServer())
                {
                    server.Put(name, package);
                    server.Put("atualizacoes.xml", VersionXml("99.0.0.0", name, md5));
                    Assert.Equal(true, Check(server.BaseUrl + "atualizacoes.xml"));

                    // Outside a WinForms message loop the updater ends the whole process when it is done.
                    AutoUpdater.IsWinFormsApplication = true;
                    List<string> captions = RunDownloadUpdate();

                    if (md5Matches)
                    {
                        Assert.Contains("Atualizador", captions); // "Atualização Concluída!"
                        for (int i = 0; i < 100 && !File.Exists(marker); i++) Thread.Sleep(100);
                        Assert.True(File.Exists(marker), "the downloaded package was not run");
                    }
                    else
                    {
                        Assert.Equal(new[] { "Aviso" }, captions); // "Ops! Não conseguimos Atualizar!"
                        Thread.Sleep(500);
                        Assert.False(File.Exists(marker), "a package with the wrong MD5 was run");
                    }
                }
            }
            finally
            {
                File.Delete(Path.Combine(Path.GetTempPath(), name));
                Directory.Delete(work, true);
            }
        }

        [Fact]
        public void Download_ClosesTheDialogWhenThePackageIsMissing()
        {
            using (var server = new UpdateServer())
            {
                server.Put("atualizacoes.xml", VersionXml("99.0.0.0", "pacote_ausente.exe", "abc123"));
                Assert.Equal(true, Check(server.BaseUrl + "atualizacoes.xml"));

                AutoUpdater.IsWinFormsApplication = true;
                Assert.Empty(RunDownloadUpdate());
            }
        }

        // Mono's WinForms hands every WebClient completion to the first thread that made a control,
        // so all dialogs of this process are shown on this one thread.
        private static readonly BlockingCollection<Action> UiWork = new BlockingCollection<Action>();

        static AutoUpdaterTests()
        {
            var ui = new Thread(() => { foreach (var work in UiWork.GetConsumingEnumerable()) work(); }) { IsBackground = true };
            ui.SetApartmentState(ApartmentState.STA);
            ui.Start();
        }

        /// <summary>Shows the download dialog on the UI thread, closing each message box it raises; returns their captions.</summary>
        private static List<string> RunDownloadUpdate()
        {
            var captions = new List<string>();
            Exception error = null;
            var done = new ManualResetEventSlim();
            UiWork.Add(() =>
            {
                var timer = new System.Windows.Forms.Timer { Interval = 100 };
                try
                {
                    timer.Tick += (s, e) =>
                    {
                        foreach (Form form in Application.OpenForms.Cast<Form>().ToList())
                        {
                            if (form.GetType().Name == "DownloadUpdateDialog") continue;
                            captions.Add(form.Text);
                            form.Close();
                        }
                    };
                    timer.Start();
                    AutoUpdater.DownloadUpdate();
                }
                catch (Exception ex)
                {
                    error = ex;
                }
                finally
                {
                    timer.Dispose();
                    done.Set();
                }
            });
            Assert.True(done.Wait(TimeSpan.FromSeconds(60)), "the download dialog did not close");
            Assert.Null(error);
            return captions;
        }

        /// <summary>A tiny self-contained program standing for the update package: when run it writes the marker file.</summary>
        private static byte[] BuildPackage(string folder, string marker)
        {
            var assembly = AppDomain.CurrentDomain.DefineDynamicAssembly(new AssemblyName("package"), AssemblyBuilderAccess.Save, folder);
            var module = assembly.DefineDynamicModule("package", "package.exe");
            var type = module.DefineType("Package", TypeAttributes.Public | TypeAttributes.Abstract | TypeAttributes.Sealed);
            var main = type.DefineMethod("Main", MethodAttributes.Public | MethodAttributes.Static, typeof(void), Type.EmptyTypes);
            var il = main.GetILGenerator();
            il.Emit(OpCodes.Ldstr, marker);
            il.Emit(OpCodes.Ldstr, "ok");
            il.Emit(OpCodes.Call, typeof(File).GetMethod("WriteAllText", new[] { typeof(string), typeof(string) }));
            il.Emit(OpCodes.Ret);
            type.CreateType();
            assembly.SetEntryPoint(main, PEFileKinds.ConsoleApplication);
            assembly.Save("package.exe");
            return File.ReadAllBytes(Path.Combine(folder, "package.exe"));
        }

        private static string Md5Hex(byte[] data)
        {
            using (var md5 = MD5.Create())
                return BitConverter.ToString(md5.ComputeHash(data)).Replace("-", string.Empty);
        }
    }
}
