/*
 * Caches one user's settings in static fields: the Sage base path, a default backup path, and the
 * SDO serial number and key. It stores them in an XML file kept per shell version, domain and
 * user. Each Reset method changes one value and rewrites the whole file from the cached fields, so
 * callers load the file first when it exists to avoid overwriting stored values. The file location
 * depends on Component.ApplicationName, which must therefore be set before any member that touches
 * the file.
 */
using System;
using System.Linq;
using System.IO;
using System.Xml;
using Obtaza.CodeBase;

namespace SageL50Shell.Core
{
    class SettingsFile
    {
        private static string _sageBasePath;
        private static string _deafultBackUpPath;
        private static string _sdoSerialNo = string.Empty;
        private static string _sdoKey = string.Empty;

        #region Properties (Public)

        public static string SageBasePath { get { return _sageBasePath; } }
        public static string DeafultBackUpPath { get { return _deafultBackUpPath; } }

        public static string SDOSerialNo { get { return _sdoSerialNo; } }
        public static string SDOKey { get { return _sdoKey; } }
        public static bool SDOValidNo
        {
            get
            {
                // Only the lengths are checked: both values must be exactly seven characters.
                if (SDOSerialNo.Length != 7 || SDOKey.Length != 7)
                    return false;
                return true;
            }
        }

        public static string FilePath 
        { 
            get 
            {
                string path = Obtaza.CodeBase.MyFile.Join(Component.GetBaseApplicationPath(), Component.ApplicationName);
                if (!Directory.Exists(path))
                    Directory.CreateDirectory(path);

                // Example name: SageSettings_SDOv22_<domain>_<user>.xml inside
                // <base>\<ApplicationName>, so each user and shell version keeps separate
                // settings.
                return MyFile.Join(path, string.Format("SageSettings_SDOv{0}_{1}_{2}.xml", Component.GetSageShellVersion(), Environment.UserDomainName, Environment.UserName));
            } 
        }
        public static bool FileExists { get { return File.Exists(FilePath); } }

        #endregion

        #region Methods (Public)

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
            if (!FileExists)
                throw new Exception(Properties.Resources.MsgError_SettingsFileNotFound);


            //*** STEP 1. Load XML File
            XmlDocument doc = new XmlDocument();
            // With no resolver, external references in the document, such as a DTD, are not
            // fetched.
            doc.XmlResolver = null;
            doc.Load(FilePath);
            //** END ***//


            XmlElement element = doc.GetElementsByTagName("AppSettings")[0] as XmlElement;
            // SageBasePath is required, because a missing element makes the indexer return null
            // and InnerText throw. The three values below are optional and fall back to empty
            // strings.
            _sageBasePath = element.GetElementsByTagName("SageBasePath")[0].InnerText;

            try
            {
                _deafultBackUpPath = element.GetElementsByTagName("DefaultBackUpPath")[0].InnerText;
            }
            catch (Exception) { _deafultBackUpPath = string.Empty; }

            //*** LOAD SDO Keys
            try
            {
                _sdoSerialNo = element.GetElementsByTagName("SDOSerialNo")[0].InnerText;
            }
            catch (Exception) { _sdoSerialNo = string.Empty; }
            try
            {
                _sdoKey = element.GetElementsByTagName("SDOKey")[0].InnerText;
            }
            catch (Exception) { _sdoKey = string.Empty; }
            //****
        }
        /// <summary>
        /// Writes all four values under one AppSettings root and overwrites any existing file, so
        /// the saved file mirrors the cached fields.
        /// </summary>
        public static void SaveSettingsFile()
        {
            //*** STEP 1. Create XMLWriter
            XmlWriter writer = XmlWriter.Create(FilePath);
            writer.WriteStartDocument();

            writer.WriteStartElement("AppSettings");
            
            //***** Save Sage Base Path
            writer.WriteStartElement("SageBasePath");
            writer.WriteString(_sageBasePath);
            writer.WriteEndElement();
            //*** SAVE DEFAULT BACK-UP PATH
            writer.WriteStartElement("DefaultBackUpPath");
            writer.WriteString(_deafultBackUpPath);
            writer.WriteEndElement();
            //*** SAVE SDO KEYS
            writer.WriteStartElement("SDOSerialNo");
            writer.WriteString(_sdoSerialNo);
            writer.WriteEndElement();
            writer.WriteStartElement("SDOKey");
            writer.WriteString(_sdoKey);
            writer.WriteEndElement();
            //****

            writer.WriteEndElement();
            //*** END ***//


            //*** STEP 2. Close XMLWriter
            writer.WriteEndDocument();
            writer.Flush();
            writer.Close();
            //*** END ***//
        }

        #endregion
    }
}
