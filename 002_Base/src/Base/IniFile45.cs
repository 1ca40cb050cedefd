using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Collections.Generic;
using System.Collections;
using System.IO;
using System;
using System.Runtime.CompilerServices;
using System.Text;
using Base.Database45.ConnectionString;
using Base.Extensions;

namespace Base
{
    /// <summary>
    /// Same parser as IniFile, plus static access to the program's SOLVODEX settings file, which loads
    /// the database connection values into ConnectionString. Unlike IniFile, a section header
    /// creates the section even when no keys follow.
    /// </summary>
    public class IniFile45
    {
        public static string IniName
        {
            get
            {
                // In a terminal services session each client gets its own file: client "PC07"
                // reads "SOLVODEX_PC07.ini". Otherwise the name is "SOLVODEX.ini".
                if (SessionHelper.IsWTSSession())
                {
                    return "SOLVODEX_" + SessionHelper.GetWTSClientName() + ".ini";
                }
                else
                {
                    return "SOLVODEX.ini";
                }
            }
        }
        public static IniFile45 SolvodexIni
        {
            get
            {
                // Loads on first access. If no file is found, the field stays null, null is
                // returned, and every later access searches again. Once an instance exists, it is
                // returned without reloading, even after its Load failed.
                if (prv_SolvodexIni == null)
                {
                    LoadSolvodexIni();
                }
                return prv_SolvodexIni;
            }
        }
        private static IniFile45 prv_SolvodexIni;

        public static bool LoadSolvodexIni()
        {
            // Search order is the startup folder, its parent folder, then C:\SOLVODEX\. The first
            // existing file wins. If none exists, false is returned and nothing changes.
            string IniFilePath = IniName;
            if (File.Exists(Path.Combine(CurrentApplication.StartUpPath(), IniFilePath)))
            {
                IniFilePath = Path.Combine(CurrentApplication.StartUpPath(), IniFilePath);
            }
            else
            {
                if (File.Exists(Path.Combine(CurrentApplication.StartUpPath(), @"..\" + IniFilePath)))
                {
                    IniFilePath = Path.Combine(CurrentApplication.StartUpPath(), @"..\" + IniFilePath);
                }
                else if (File.Exists(Path.Combine(@"C:\SOLVODEX\", IniFilePath)))
                {
                    IniFilePath = Path.Combine(@"C:\SOLVODEX\", IniFilePath);
                }
                else
                {
                    return false;
                }
            }

            // The constructor already parses the file. Load below parses it a second time and
            // replaces the sections.
            prv_SolvodexIni = new IniFile45(IniFilePath);
            try
            {
                prv_SolvodexIni.Load();
            }
            catch (Exception ex)
            {
                return false;
            }

            // TryGetValue writes only when the key exists, so each ConnectionString field keeps
            // its previous value as the default. Passing them by ref requires them to be fields,
            // not properties.
            prv_SolvodexIni.TryGetValue(CommonEntrys.Server_myServer, ref ConnectionString.Host);
            string port = ConnectionString.Port.ToString();
            int parsedPort;
            if (prv_SolvodexIni.TryGetValue(CommonEntrys.Server_myPort, ref port) && int.TryParse(port, out parsedPort))
                ConnectionString.Port = parsedPort;
            prv_SolvodexIni.TryGetValue(CommonEntrys.Server_myDataBase, ref ConnectionString.DB);
            prv_SolvodexIni.TryGetValue(CommonEntrys.Server_myUsername, ref ConnectionString.User);
            string _pwd1 = string.Empty;
            // The password is stored encoded in the file and decoded with Crypt(true). If the
            // entry is missing, ConnectionString.Pwd is left untouched.
            if (prv_SolvodexIni.TryGetValue(CommonEntrys.Server_myPassword, ref _pwd1))
            {
                _pwd1 = _pwd1.Crypt(true);
                ConnectionString.Pwd = _pwd1;
            }

            return true;
        }

        private string prv_FilePath;
        public string FilePath
        {
            get
            {
                return prv_FilePath;
            }
            set
            {
                prv_FilePath = value;
            }
        }

        bool _CaseSensitive;
        public bool CaseSensitive
        {
            get
            {
                return _CaseSensitive;
            }
            set
            {
                _CaseSensitive = value;
            }
        }

        /// <summary>
        /// Each member maps to a fixed key in the "Server" section. The mapping is in
        /// TryGetValue(CommonEntrys, ref string).
        /// </summary>
        public enum CommonEntrys : int
        {
            Server_myServer,
            Server_myPort,
            Server_myDataBase,
            Server_myUsername,
            Server_myPassword
        }

        private Hashtable Sections;

        public IniFile45()
        {
            FilePath = string.Empty;
            CaseSensitive = false;
            Sections = new Hashtable();
        }

        public IniFile45(string fileName) : this()
        {
            FilePath = fileName;
            Load();
        }

        /// <summary>
        /// Sections are reset first, so a failed load leaves the instance empty.
        /// </summary>
        public void Load()
        {
            Sections = new Hashtable();

            // Operators.CompareString treats null like an empty string, so a null FilePath raises
            // this exception too.
            if (Operators.CompareString(FilePath, string.Empty, false) == 0)
            { throw new Exception("IniFile.FilePath is empty."); }

            string curSection = string.Empty;

            // The directory is checked only to choose the message. A missing file raises
            // FileNotFoundException either way.
            if (!File.Exists(FilePath))
            {
                // Pfad der INI-Datei ermittlen
                string iniDir = Path.GetDirectoryName(FilePath);

                // Das Verzeichnispfad der INI-Datei ungültig ist
                // es wird eine FileNotFoundException ausgelöst
                if (Operators.CompareString(iniDir, string.Empty, false) != 0)
                    if (!Directory.Exists(iniDir))
                        throw new FileNotFoundException(string.Format("Ini-Pfad '{0}' nicht gefunden.", iniDir));

                // Die Datei ist nicht vorhanden -> es wird eine FileNotFoundException ausgelöst
                throw new FileNotFoundException(string.Format("Ini-Datei '{0}' nicht gefunden.", Path.GetFileName(FilePath)));
            }

            // Die Datei wird geöffnet und gelesen
            using (StreamReader reader = new StreamReader(FilePath, Encoding.Default))
            {
                while (reader.EndOfStream == false)
                {
                    // Der String enthält den Wert der aktuellen Linie
                    string strLine = reader.ReadLine().Trim();

                    // Die aktuelle Linie ist leer, es kommt mit der nächsten weiter
                    if (strLine.Length == 0)
                        continue;

                    string firstChar = strLine.Substring(0, 1);

                    // Die aktuelle Linie ist ein Kommentar, es kommt mit der nächsten weiter
                    if (Operators.CompareString(firstChar, "#", false) == 0 | Operators.CompareString(firstChar, ";", false) == 0)
                        continue;

                    // Erfassung des aktuellen Abschnittsnamens
                    if (Operators.CompareString(firstChar, "[", false) == 0)
                    {
                        // A "[" line without "]" keeps the current section name. The AddSection
                        // call below then registers headers even when they have no keys.
                        if (strLine.EndsWith("]"))
                            curSection = strLine.Substring(1, strLine.Length - 2).Trim();
                        AddSection(curSection);
                        continue;
                    }

                    // Erfassung eines Ini-Eintrags, Key suchen
                    Int32 intPos = strLine.IndexOf('=');

                    // Enthält die Linie kein "="-Zeichen, so kann dies als Key-Value Paar nicht verarbeitet werden
                    if (intPos <= -1)
                        continue;

                    // Erfassung des aktuellen Ini-Eintragsnamens
                    string key = strLine.Substring(0, intPos).Trim();
                    string value = strLine.Substring(intPos + 1);
                    AddSection(curSection).AddKey(key, value);
                }
                reader.Close();
            }

        }

		[Obsolete("NOT IMPLEMENTED")]
		public void Save()
		{
			if (Operators.CompareString(FilePath, string.Empty, false) == 0)
			{
				throw new Exception("IniFile.FilePath is empty.");
			}
		    foreach (var e in Sections.Keys)
		    {
		        RuntimeHelpers.GetObjectValue(e);
		    }
		}

		/// <summary>
        /// Fügt einem vorhanden Ini-Bereich einen Ini-Eintrag (Key-Value Pair)
        /// </summary>
        /// <param name="sectionName">Die Bereichsnamen, in der der Schlüssel gehört</param>
        public IniSection AddSection(string sectionName)
        {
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
        public bool TryGetValue(CommonEntrys section_key, ref string value)
        {
            // All entries live in [Server]. With CaseSensitive false, "[server]" and "MYSERVER"
            // match as well. An undefined enum value returns false and leaves value unchanged.
            switch (section_key)
            {
                case CommonEntrys.Server_myServer:
                    return TryGetValue("Server", "myServer", ref value);
                case CommonEntrys.Server_myPort:
                    return TryGetValue("Server", "myPort", ref value);
                case CommonEntrys.Server_myDataBase:
                    return TryGetValue("Server", "myDataBase", ref value);
                case CommonEntrys.Server_myUsername:
                    return TryGetValue("Server", "myUsername", ref value);
                case CommonEntrys.Server_myPassword:
                    return TryGetValue("Server", "myPassword", ref value);
                default:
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
                    // value is written only when the key exists. Otherwise the caller's variable
                    // keeps its content, which LoadSolvodexIni relies on for its defaults.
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
        
        /// <summary>
        /// Reads CaseSensitive from the parent on every call, so section and key lookups follow the
        /// same setting.
        /// </summary>
        public class IniSection
        {
            private IniFile45 Parent;

            public string Name;

            private Hashtable Keys;

            private bool CaseSensitive
            {
                get
                {
                    return Parent.CaseSensitive;
                }
            }

            protected internal IniSection(string name, IniFile45 parent)
            {
                Name = name;
                Keys = new Hashtable();
                Parent = parent;
            }

            /// <summary>
            /// An existing key gets the new value but keeps the spelling of its first Name, so the
            /// last duplicate in a file wins.
            /// </summary>
            public IniKey AddKey(string keyName, string keyValue)
            {
                if (Keys.Contains(RespectCaseSensitive(keyName)))
                {
                    IniKey bufKey = ((IniKey)(Keys[RespectCaseSensitive(keyName)]));
                    bufKey.Value = keyValue;
                    return bufKey;
                }
                else
                {
                    IniKey keyNew = new IniKey(keyName, keyValue);
                    Keys.Add(RespectCaseSensitive(keyNew.Name), keyNew);
                    return keyNew;
                }
            }

            public IniKey GetKey(string keyName)
            {

                if (Keys.ContainsKey(RespectCaseSensitive(keyName)))
                {
                    return ((IniKey)(Keys[RespectCaseSensitive(keyName)]));
                }
                else
                {
                    return null;
                }
            }

            public bool RemoveKey(string keyName)
            {
                if (Keys.ContainsKey(RespectCaseSensitive(keyName)))
                {
                    Keys.Remove(RespectCaseSensitive(keyName));
                    return true;
                }
                else
                {
                    return false;
                }
            }

            private string RespectCaseSensitive(string str)
            {
                if (!CaseSensitive)
                    return str.ToLower();
                else
                    return str;

            }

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
    }

}
