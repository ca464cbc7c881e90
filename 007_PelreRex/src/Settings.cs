using System;
using System.Text;
using System.Xml;
using System.Security.AccessControl;
using System.IO;

namespace PelreRex
{
    internal class Settings
    {
        private static Boolean? _doNotCheckForUpgrades = null;
        public static Boolean DoNotCheckForUpgrades
        {
            get { if (_doNotCheckForUpgrades == null) { LoadFromFile(); } return _doNotCheckForUpgrades != null && _doNotCheckForUpgrades.Value; }
            set { _doNotCheckForUpgrades = value; SaveToFile(); }
        }

        private static String _port = null;
        public static String Port { 
            get 
            { 
                if (_port == null)
                {
                    LoadFromFile();
                    if (_port == null)
                    { _port = String.Empty; } 
                }
                return _port; 
            }
        }

        private static void LoadFromFile()
        {
            try
            {
                String filePath = Config.GetSettingsFileName(Config.ProductCode);
                if (File.Exists(filePath))
                {
                    String temp = File.ReadAllText(filePath);

                    XmlDocument doc = new XmlDocument();
                    doc.XmlResolver = null;
                    doc.LoadXml(temp);
                    XmlElement licenseNode = (XmlElement)doc.GetElementsByTagName("LicenseSettings")[0];

                    _doNotCheckForUpgrades = GetBooleanFromXML(licenseNode, "doNotCheckForUpgrades");
                    _port = GetStringFromXML(licenseNode, "Port");
                }
            }
            catch (Exception)
            {
            }
        }

        private static Boolean GetBooleanFromXML(XmlElement licenseNode, String nodeName)
        {
            String val = ((XmlElement)licenseNode.GetElementsByTagName(nodeName)[0]).InnerText;

            if (String.IsNullOrEmpty(val)) { return false; }
            if (val == "0") { return false; }
            if (val.ToLower() == "false") { return false; }
            return true;
        }

        private static String GetStringFromXML(XmlElement licenseNode, String nodeName)
        {
            return ((XmlElement)licenseNode.GetElementsByTagName(nodeName)[0]).InnerText;
        }

        /// <summary>
        /// Save the settings to file
        /// </summary>
        private static void SaveToFile()
        {
            try
            {
                if (Config._validateOnLineOnly) { return; }

                StringBuilder sb = new StringBuilder();

                sb.AppendLine(String.Format("<?xml version={0}1.0{0} encoding={0}utf-8{0} ?>", '"'));

                sb.AppendLine("<LicenseSettings>");

                sb.AppendLine(String.Format("   <doNotCheckForUpgrades>{0}</doNotCheckForUpgrades>", DoNotCheckForUpgrades.ToString()));
                sb.AppendLine(String.Format("   <Port>{0}</Port>", Port));

                sb.AppendLine("</LicenseSettings>");

                File.WriteAllText(Config.GetSettingsFileName(Config.ProductCode), sb.ToString());
            }
            catch (Exception)
            { }
        }

        #region internal methods
        #endregion
    }
}
