/*
 * Holds the application's settings in static fields backed by an XML file: SageBasePath, the
 * default backup folder, SDOSerialNo and SDOKey. LoadSettingsFile must run first. Each Reset
 * method changes one value and immediately rewrites the whole file from all four fields, so a
 * reset before loading would overwrite the stored values with whatever is in memory. The file path
 * is worked out again on every access from the application path and the shell version.
 */
using System;
using System.IO;
using System.Xml;

namespace SageL50Shell.Core
{
    class SettingsFile
    {
        private static string _sdoSerialNo=string.Empty;
        private static string _sdoKey=string.Empty;
        private static string _sageBasePath;
        private static string _deafultBackUpPath;
        public static string SageBasePath
        {
            get { return _sageBasePath; }
        }

        public static string DeafultBackUpPath
        {
            get { return _deafultBackUpPath; }
        }

        public static string SDOSerialNo
        {
            get { return _sdoSerialNo; }
        }

        public static string SDOKey
        {
            get { return _sdoKey; }
        }

        public static bool SDOValidNo
        {
            get
            {
                // Both values must be exactly seven characters long: a 7-character serial with a
                // 6-character key is rejected, and so are the empty defaults.
                if (SDOSerialNo.Length != 7 || SDOKey.Length != 7)
                    return false;
                return true;                    
            }
        }

        public static string FilePath
        {
            get
            {
                try
                {
                    // Building the path creates the application folder if needed; if anything here
                    // throws, the catch falls back to an unversioned file named after the
                    // application, placed directly in the base path.
                    string folder = Obtaza.CodeBase.MyFile.Join(Component.GetBaseApplicationPath(), Component.ApplicationName);
                    if (!Directory.Exists(folder))
                        Directory.CreateDirectory(folder);
                    // The shell version is part of the file name, so each version reads and writes
                    // its own settings file.
                    return Obtaza.CodeBase.MyFile.Join(folder, string.Format("SageSettings_SDOv{0}.xml", Component.GetSageShellVersion()));
                }
                catch (Exception)
                {
                    return Obtaza.CodeBase.MyFile.Join(Component.GetBaseApplicationPath(), string.Format("{0}_SageSettings.xml", Component.ApplicationName));
                }
            }
        }

        public static bool FileExists
        {
            get
            {
                return File.Exists(FilePath);
            }
        }

        public static void ResetSageBasePath(string basePath)
        {
            _sageBasePath = basePath;
            SaveSettingsFile();
        }

        public static void ResetDeafultBackUpPath(string deafultBackUpPath)
        {
            _deafultBackUpPath = deafultBackUpPath;
            SaveSettingsFile();
        }

        public static void ResetSDOKeys(string serialNo, string key)
        {
            _sdoSerialNo = serialNo;
            _sdoKey = key;
            SaveSettingsFile();
        }
        
        public static void LoadSettingsFile()
        {
            if(!FileExists)
                throw new Exception(Properties.Resources.MsgError_SettingsFileNotFound);

            XmlDocument doc = new XmlDocument();
            // Clearing the resolver stops Load from fetching external DTDs or entities that the
            // file refers to.
            doc.XmlResolver = null;
            doc.Load(FilePath);

            System.Xml.XmlElement root2 = (XmlElement)doc.GetElementsByTagName("AppSettings")[0];

            // XmlNodeList returns null for a missing index, so a file without AppSettings or
            // SageBasePath throws a NullReferenceException here that nothing catches.
            _sageBasePath = root2.GetElementsByTagName("SageBasePath")[0].InnerText;

            try
            {
                // The other three elements are optional: a missing one raises an exception that is
                // swallowed, and the value becomes an empty string.
                _deafultBackUpPath = root2.GetElementsByTagName("DefaultBackUpPath")[0].InnerText;
            }
            catch (Exception )
            {
                _deafultBackUpPath = string.Empty;
            }

            try
            {
                _sdoSerialNo = root2.GetElementsByTagName("SDOSerialNo")[0].InnerText;
            }
            catch (Exception)
            {
                _sdoSerialNo = string.Empty;
            }

            try
            {
                _sdoKey = root2.GetElementsByTagName("SDOKey")[0].InnerText;
            }
            catch (Exception)
            {
                _sdoKey = string.Empty;
            }
        }

        public static void SaveSettingsFile()
        {
            // XmlWriter.Create overwrites any existing file, and the element names written here
            // must match the ones LoadSettingsFile reads, including DefaultBackUpPath.
            System.Xml.XmlWriter writer = System.Xml.XmlWriter.Create(FilePath);
            writer.WriteStartDocument();
            writer.WriteStartElement("AppSettings");

            writer.WriteStartElement("SageBasePath");
            writer.WriteString(_sageBasePath);
            writer.WriteEndElement();

            writer.WriteStartElement("DefaultBackUpPath");
            writer.WriteString(_deafultBackUpPath);
            writer.WriteEndElement();

            writer.WriteStartElement("SDOSerialNo");
            writer.WriteString(_sdoSerialNo);
            writer.WriteEndElement();

            writer.WriteStartElement("SDOKey");
            writer.WriteString(_sdoKey);
            writer.WriteEndElement();
            
            writer.WriteEndElement();
            writer.WriteEndDocument();
            writer.Flush();
            writer.Close();
        }
    }
}
