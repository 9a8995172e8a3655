using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;

namespace Ini
{
    /// <summary>
    /// Writes values into a Windows-style INI file ([section] headers, key=value lines) in managed
    /// code.
    /// </summary>
    public class IniFile
    {
        public string Path { get; }

        public IniFile(string iniPath)
        {
            Path = iniPath;
        }

        /// <summary>
        /// Sets key in section to value: an existing key line is replaced, a missing key is added at
        /// the end of its section, and a missing section is added at the end of the file.
        /// </summary>
        public void IniWriteValue(string section, string key, string value)
        {
            var lines = File.Exists(Path) ? File.ReadAllLines(Path).ToList() : new List<string>();
            var line = key + "=" + value;

            var start = lines.FindIndex(l => string.Equals(l.Trim(), "[" + section + "]", StringComparison.OrdinalIgnoreCase));
            if (start < 0)
            {
                lines.Add("[" + section + "]");
                lines.Add(line);
                File.WriteAllLines(Path, lines);
                return;
            }

            var end = start + 1;
            while (end < lines.Count && !lines[end].TrimStart().StartsWith("["))
            {
                var equals = lines[end].IndexOf('=');
                if (equals > 0 && string.Equals(lines[end].Substring(0, equals).Trim(), key, StringComparison.OrdinalIgnoreCase))
                {
                    lines[end] = line;
                    File.WriteAllLines(Path, lines);
                    return;
                }
                end++;
            }

            lines.Insert(end, line);
            File.WriteAllLines(Path, lines);
        }
    }
}
