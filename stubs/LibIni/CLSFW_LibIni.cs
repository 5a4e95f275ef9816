// Stand-in for the maker's framework object FWBO_ClsStd.CLSFW_LibIni, which the wizard's
// connection panel makes with CreateObject to read LANDATIA.INI. GetIni(fileName) reads that INI
// file from the working folder; GetError tells whether it could not; the login, password and
// server are this stand-in's own keys:
//   [Connessione]
//   Owner=sa
//   OwnerPwd=...
//   Server=127.0.0.1,14330
using System;
using System.Collections.Generic;
using System.IO;
using System.Runtime.InteropServices;

namespace FWBO_ClsStd
{
    [ComVisible(true)]
    [ProgId("FWBO_ClsStd.CLSFW_LibIni")]
    public class CLSFW_LibIni
    {
        private readonly Dictionary<string, string> values = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);

        public bool GetError { get; private set; } = true;

        public string GetOwnerName { get { return Value("Owner"); } }

        public string GetOwnerPwd { get { return Value("OwnerPwd"); } }

        public string GetServerName { get { return Value("Server"); } }

        public void GetIni(string fileName)
        {
            values.Clear();
            string path = Path.Combine(Environment.CurrentDirectory, fileName);
            if (!File.Exists(path))
                foreach (string f in Directory.GetFiles(Environment.CurrentDirectory))
                    if (string.Equals(Path.GetFileName(f), fileName, StringComparison.OrdinalIgnoreCase)) path = f;
            GetError = !File.Exists(path);
            if (GetError) return;
            string section = "";
            foreach (string raw in File.ReadAllLines(path))
            {
                string line = raw.Trim();
                if (line.StartsWith("[") && line.EndsWith("]")) section = line.Substring(1, line.Length - 2).Trim();
                else if (line.Contains("=") && section.Equals("Connessione", StringComparison.OrdinalIgnoreCase))
                    values[line.Substring(0, line.IndexOf('=')).Trim()] = line.Substring(line.IndexOf('=') + 1).Trim();
            }
        }

        private string Value(string key)
        {
            string v;
            return values.TryGetValue(key, out v) ? v : "";
        }
    }
}
