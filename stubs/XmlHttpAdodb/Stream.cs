// Stand-in for ADO's Stream COM object (ProgId ADODB.Stream), which Mono cannot create:
// CreateObject("ADODB.Stream") makes this class (its ProgId and full name fit). Only the members
// 033's Util.AcessoRemoto calls: Open, Type, Write (binary data), SaveToFile and Close; the bytes
// are kept in memory and written to the file for real.
using System;
using System.IO;
using System.Runtime.InteropServices;

namespace ADODB
{
    [ProgId("ADODB.Stream")]
    public class Stream
    {
        private const int adTypeBinary = 1;
        private const int adSaveCreateOverWrite = 2;

        private MemoryStream dados;

        /// <summary>1 binary, 2 text (ADO's default).</summary>
        public int Type { get; set; } = 2;

        public void Open()
        {
            dados = new MemoryStream();
        }

        /// <summary>Appends binary data (a binary stream only, as ADO).</summary>
        public void Write(object buffer)
        {
            if (dados == null) throw new InvalidOperationException("Operation is not allowed when the object is closed.");
            if (Type != adTypeBinary) throw new InvalidOperationException("Operation is not allowed in this context.");
            byte[] bytes = (byte[])buffer;
            dados.Write(bytes, 0, bytes.Length);
        }

        /// <summary>Writes the stream's bytes to the file; without adSaveCreateOverWrite an existing file is refused.</summary>
        public void SaveToFile(string fileName, int options)
        {
            if (dados == null) throw new InvalidOperationException("Operation is not allowed when the object is closed.");
            if ((options & adSaveCreateOverWrite) == 0 && File.Exists(fileName)) throw new IOException("Write to file failed.");
            File.WriteAllBytes(fileName, dados.ToArray());
        }

        public void Close()
        {
            if (dados == null) throw new InvalidOperationException("Operation is not allowed when the object is closed.");
            dados = null;
        }
    }
}
