using System;
using System.Diagnostics;
using System.IO;
using FileSecurityUtils;
using Xunit;

namespace FileSecurityUtils.Tests
{
    public class FilePermissionManagerUtilsTests : IDisposable
    {
        readonly string root = Path.Combine(Path.GetTempPath(), "fsu-" + Guid.NewGuid().ToString("N"));

        public FilePermissionManagerUtilsTests() => Directory.CreateDirectory(root);

        public void Dispose() => Directory.Delete(root, true);

        // Runs a POSIX tool and returns what it printed.
        static string Run(string tool, string args)
        {
            var p = Process.Start(new ProcessStartInfo(tool, args) { UseShellExecute = false, RedirectStandardOutput = true });
            var output = p.StandardOutput.ReadToEnd().Trim();
            p.WaitForExit();
            return output;
        }

        [Fact]
        public void PermissaoParaDiretorio_GivesEveryoneFullControlOfTheFolder()
        {
            var dir = Path.Combine(root, "pasta");
            Directory.CreateDirectory(dir);
            Run("chmod", "700 \"" + dir + "\"");

            FilePermissionManagerUtils.PermissaoParaDiretorio(new DirectoryInfo(dir));

            Assert.Equal("777", Run("stat", "-c %a \"" + dir + "\""));
        }

        [Fact]
        public void PermissaoParaArquivo_GivesEveryoneFullControlOfTheFile()
        {
            var file = Path.Combine(root, "arquivo.txt");
            File.WriteAllText(file, "dados");
            Run("chmod", "600 \"" + file + "\"");

            FilePermissionManagerUtils.PermissaoParaArquivo(new FileInfo(file));

            Assert.Equal("777", Run("stat", "-c %a \"" + file + "\""));
        }
    }
}
