// Stand-in for a printer on a serial (COM) port. It opens a pseudo-terminal pair and puts a
// symbolic link with the port's name (e.g. "COM7", in the current directory, where Mono's
// SerialPort and the printer-library stand-ins open a bare port name) on the slave end, so the
// program's own SerialPort code runs unchanged. Everything the program writes to the port is
// read from the master end and kept; Recebido returns it. A device that answers (stubs/Balanca's
// scale) sets Resposta. Dispose removes the link, so the port is then gone (a printer that is
// switched off).
using System;
using System.Collections.Generic;
using System.IO;
using System.Runtime.InteropServices;
using System.Threading;

namespace SerialPortStandIn
{
    public sealed class PortaSerialStandIn : IDisposable
    {
        [DllImport("libc", SetLastError = true)] static extern int posix_openpt(int flags);
        [DllImport("libc", SetLastError = true)] static extern int grantpt(int fd);
        [DllImport("libc", SetLastError = true)] static extern int unlockpt(int fd);
        [DllImport("libc", SetLastError = true)] static extern IntPtr ptsname(int fd);
        [DllImport("libc", SetLastError = true)] static extern int open(string path, int flags);
        [DllImport("libc", SetLastError = true)] static extern IntPtr read(int fd, byte[] buf, IntPtr count);
        [DllImport("libc", SetLastError = true)] static extern IntPtr write(int fd, byte[] buf, IntPtr count);
        [DllImport("libc", SetLastError = true)] static extern int close(int fd);
        [DllImport("libc", SetLastError = true)] static extern int symlink(string alvo, string link);
        [DllImport("libc", SetLastError = true)] static extern int unlink(string caminho);
        [DllImport("libc", SetLastError = true)] static extern int tcgetattr(int fd, byte[] termios);
        [DllImport("libc", SetLastError = true)] static extern int tcsetattr(int fd, int quando, byte[] termios);
        [DllImport("libc")] static extern void cfmakeraw(byte[] termios);

        const int O_RDWR = 2, O_NOCTTY = 0x100;

        readonly int master;
        readonly int escravoAberto;
        readonly List<byte> recebido = new List<byte>();
        readonly Thread leitor;
        volatile bool fechado;

        /// <summary>Name of the port as the program is given it (a path, or a bare name in the current directory).</summary>
        public string NomePorta { get; }
        /// <summary>The pseudo-terminal the port name points at.</summary>
        public string Dispositivo { get; }
        /// <summary>Given each byte the program writes; the bytes it returns (if any) are sent back to the program.</summary>
        public Func<byte, byte[]> Resposta { get; set; }

        public PortaSerialStandIn(string nomePorta)
        {
            master = posix_openpt(O_RDWR | O_NOCTTY);
            if (master < 0 || grantpt(master) != 0 || unlockpt(master) != 0)
                throw new IOException("posix_openpt falhou: " + Marshal.GetLastWin32Error());
            Dispositivo = Marshal.PtrToStringAnsi(ptsname(master));
            // Held open so the master never reads end-of-file between the program's jobs.
            escravoAberto = open(Dispositivo, O_RDWR | O_NOCTTY);
            // A wire carries the bytes as sent: no newline translation by the terminal layer.
            var termios = new byte[256];
            if (tcgetattr(escravoAberto, termios) == 0) { cfmakeraw(termios); tcsetattr(escravoAberto, 0, termios); }
            NomePorta = nomePorta;
            unlink(nomePorta);
            if (symlink(Dispositivo, nomePorta) != 0)
                throw new IOException("symlink falhou: " + Marshal.GetLastWin32Error());
            leitor = new Thread(Ler) { IsBackground = true };
            leitor.Start();
        }

        void Ler()
        {
            var buffer = new byte[4096];
            while (!fechado)
            {
                long n = (long)read(master, buffer, (IntPtr)buffer.Length);
                if (n <= 0) { if (fechado) break; Thread.Sleep(10); continue; }
                lock (recebido) for (int i = 0; i < n; i++) recebido.Add(buffer[i]);
                for (int i = 0; i < n && Resposta != null; i++)
                {
                    var resposta = Resposta(buffer[i]);
                    if (resposta != null) write(master, resposta, (IntPtr)resposta.Length);
                }
            }
        }

        /// <summary>The bytes written to the port so far, once nothing more has arrived for a moment.</summary>
        public byte[] Recebido(int esperaMs = 300)
        {
            int anterior = -1;
            while (true)
            {
                Thread.Sleep(esperaMs);
                lock (recebido)
                {
                    if (recebido.Count == anterior) return recebido.ToArray();
                    anterior = recebido.Count;
                }
            }
        }

        public void Dispose()
        {
            if (fechado) return;
            fechado = true;
            unlink(NomePorta);
            close(escravoAberto);
            close(master);
        }
    }
}
