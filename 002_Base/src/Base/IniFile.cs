using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Collections.Generic;
using System.Collections;
using System.IO;
using System;
using System.Text;

namespace Base
{
    #region INI-Klasse
    /// <summary>
    /// Parses an INI file into sections of key-value pairs. Lookups ignore case unless
    /// CaseSensitive is set, and Save always throws.
    /// </summary>
    public class IniFile
    {
        #region Variablen

        /// <summary>
        /// Applied at every insert and lookup rather than once. While it is false, names are stored
        /// lowercased, so switching it to true later makes mixed-case lookups miss. Example:
        /// "[Server]" is stored as "server", and GetSection("Server") then returns null.
        /// </summary>
        public bool CaseSensitive;

        private Hashtable Sections;

        #endregion

        #region Initialisierungen

        public IniFile()
        {
            CaseSensitive = false;
            Sections = new Hashtable();
        }

        public IniFile(string fileName) : this()
        {
            Load(fileName);
        }

        #endregion

        #region Methoden

        /// <summary>
        /// Erstelle einen INI-Datei und kompiliere sie in ein Hashtable
        /// </summary>
        /// <param name="fileName">Der Pfad der INI-Datei</param>
        public void Load(string fileName)
        {
            // Sections are reset before the path checks, so a failed Load leaves the instance
            // empty instead of keeping the previous content.
            Sections = new Hashtable();

            // Keys that appear before any header go into a section with an empty name. A bare file
            // name has no directory part, so the folder check below is skipped.
            string section = string.Empty;

            // Pfad der INI-Datei ermittlen
            string iniDir = Path.GetDirectoryName(fileName);

            // Der Verzeichnispfad der INI-Datei ist ungültig, es wird eine FileNotFoundException ausgelöst
            if (Operators.CompareString(iniDir, string.Empty, false) != 0 && !Directory.Exists(iniDir))
                throw new FileNotFoundException(string.Format("Ini-Pfad '{0}' nicht gefunden.", iniDir));

            // Die INI-Datei ist nicht vorhanden -> es wird eine FileNotFoundException ausgelöst
            if (!File.Exists(fileName))
                throw new FileNotFoundException(string.Format("Ini-Datei '{0}' nicht gefunden.", Path.GetFileName(fileName)));

            // Die Datei wird geöffnet und gelesen
            using (StreamReader reader = new StreamReader(fileName, Encoding.Default))
            {
                // Encoding.Default reads the file in the system ANSI code page.
                while (reader.EndOfStream == false)
                {
                    // Der String enthält den Wert der aktuellen Linie
                    string strLine = reader.ReadLine().Trim();

                    // Die aktuelle Linie ist leer, es kommt mit der nächsten weiter
                    if (strLine.Length == 0)
                        continue;

                    // Lines are trimmed first, so an indented "#" or ";" still marks a comment.
                    // The markers count only at line start, so text after a value stays part of
                    // that value.
                    string firstChar = strLine.Substring(0, 1);

                    // Die aktuelle Linie ist ein Kommentar, es kommt mit der nächsten weiter
                    if (Operators.CompareString(firstChar, "#", false) == 0 | Operators.CompareString(firstChar, ";", false) == 0)
                        continue;

                    // Erfassung des aktuellen Abschnittsnamens
                    if (Operators.CompareString(firstChar, "[", false) == 0)
                    {
                        // A "[" line without a closing "]" is skipped, and the previous section
                        // stays current. A header alone creates no section, because AddSection
                        // runs only when a key follows.
                        if (strLine.EndsWith("]"))
                            section = strLine.Substring(1, strLine.Length - 2).Trim();

                        continue;
                    }

                    // Erfassung eines Ini-Eintrags, Key suchen
                    Int32 intPos = strLine.IndexOf('=');

                    // Enthält die Linie kein "="-Zeichen, so kann dies als Key-Value Paar nicht verarbeitet werden
                    if (intPos <= -1)
                        continue;

                    // Erfassung des aktuellen Ini-Eintragsnamens
                    string key = strLine.Substring(0, intPos).Trim();
                    // The line is split at the first "=", and only the key is trimmed: "a = b=c"
                    // gives key "a" and value " b=c". Trailing blanks were already removed with
                    // the whole line.
                    string value = strLine.Substring(intPos + 1);
                    // A repeated key overwrites the earlier value, so the last one in the file
                    // wins.
                    AddSection(section).AddKey(key, value);
                }
                reader.Close();
            }
        }

        /// <summary>
        /// Speichert einen INI-Datei. Noch nicht implementiert.
        /// </summary>
        /// <param name="fileName">Der Pfad der INI-Datei</param>
        public void Save(string fileName)
        {
            throw new NotImplementedException("Save ini is not implemented yet!");
        }

        /// <summary>
        /// Fügt einem vorhanden Ini-Bereich einen Ini-Eintrag (Key-Value Pair)
        /// </summary>
        /// <param name="sectionName">Die Bereichsnamen, in der der Schlüssel gehört</param>
        public IniSection AddSection(string sectionName)
        {
            // Get-or-create: an existing section is returned unchanged. A null name throws
            // NullReferenceException while CaseSensitive is false.
            if (Sections.ContainsKey(RespectCS(sectionName)))
            {
                return ((IniSection)(Sections[RespectCS(sectionName)]));
            }
            else
            {
                // Erzeugung eines neuen Sektionen
                IniSection newSection = new IniSection(sectionName, this);
                Sections.Add(RespectCS(newSection.Name), newSection);
                return newSection;
            }

        }

        /// <summary>
        /// Gibt ein Ini-Bereich zurück
        /// </summary>
        /// <param name="sectionName">Name des Ini-Bereich z.B. [MyApplication]</param>
        /// <returns>
        /// Gibt bei vorhanden Sektion ein Verweiß auf diese zurück, 
        /// wenn nicht Vorhanden, liefert sie Nothing zurück
        /// </returns>
        public IniSection GetSection(string sectionName)
        {
            if (Sections.ContainsKey(RespectCS(sectionName)))
            {
                return ((IniSection)(Sections[RespectCS(sectionName)]));
            }
            else
            {
                return null;
            }
        }

        public bool RemoveSection(string sectionName)
        {
            if (Sections.ContainsKey(RespectCS(sectionName)))
            {
                Sections.Remove(RespectCS(sectionName));
                return true;
            }
            else
            {
                return false;
            }
        }

        /// <summary>
        /// enthält das Section KeyValuePair in der Bereich?
        /// </summary>
        /// <param name="section">Name des Ini-Bereich z.B. [MyApplication]</param>
        /// <param name="key">Der Schlüsselname</param>
        /// <param name="value">if extist set the value of key parameter</param>
        /// <returns>
        /// Gibt true of false zurück
        /// </returns>
        public bool TryGetValue(string section, string key, ref string value)
        {
            // INI-Bereich suchen
            IniSection sec = GetSection(section);

            // LISt-Eintrag suchen
            if (sec != null)
            {
                var k = sec.GetKey(key);
                if (k != null)
                {
                    // value is written only on success. Otherwise the caller's variable keeps its
                    // content and can serve as a default.
                    value = k.Value;
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Berücksichtigt die CaseSensitive-Eigenschaft bei der Stringvergleichen
        /// </summary>
        /// <param name="key">Der Wert bei der zu vergleichende String</param>
        /// <returns>Den gefundenen Wert der zu vergleichenden String</returns>
        private string RespectCS(string key)
        {
            if (CaseSensitive)
            {
                return key;
            }
            else
            {
                return key.ToLower();
            }
        }

        #endregion

        #region INI Unter-Klassen

        /// <summary>
        /// Reads CaseSensitive from its parent on every call, so both levels always use the same
        /// setting.
        /// </summary>
        public class IniSection
        {
            private IniFile Parent;

            public string Name;

            private Hashtable Keys;

            #region Eigenschaft

            private bool CaseSensitive
            {
                get
                {
                    return Parent.CaseSensitive;
                }
            }

            #endregion

            #region Initialisierungen

            protected internal IniSection(string name, IniFile parent)
            {
                Name = name;
                Keys = new Hashtable();
                Parent = parent;
            }

            #endregion

            #region Methoden
            public IniKey AddKey(string keyName, string keyValue)
            {
                // An existing key gets the new value but keeps the spelling of its first Name.
                if (Keys.ContainsKey(RespectCS(keyName)))
                {
                    IniKey bufKey = ((IniKey)(Keys[RespectCS(keyName)]));
                    bufKey.Value = keyValue;
                    return bufKey;
                }
                else
                {
                    IniKey keyNew = new IniKey(keyName, keyValue);
                    Keys.Add(RespectCS(keyNew.Name), keyNew);
                    return keyNew;
                }
            }

            public IniKey GetKey(string keyName)
            {

                if (Keys.ContainsKey(RespectCS(keyName)))
                {
                    return ((IniKey)(Keys[RespectCS(keyName)]));
                }
                else
                {
                    return null;
                }
            }

            public bool RemoveKey(string keyName)
            {
                if (Keys.ContainsKey(RespectCS(keyName)))
                {
                    Keys.Remove(RespectCS(keyName));
                    return true;
                }
                else
                {
                    return false;
                }
            }

            private string RespectCS(string str)
            {
                if (CaseSensitive)
                {
                    return str;
                }
                else
                {
                    return str.ToLower();
                }
            }

            #endregion
        }

        public class IniKey
        {
            public string Name;
            public string Value;

            protected internal IniKey(string name, string value)
            {
                Name = name;
                Value = value;
            }
        }

        #endregion
    }
    #endregion
}
