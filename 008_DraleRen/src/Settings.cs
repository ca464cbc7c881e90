using System;
using System.IO;
using System.Reflection;
using System.Xml.Linq;

namespace DraleRen
{
    /// <summary>
    /// Mail defaults and server settings, kept as Settings.xml in the application folder.
    /// </summary>
    public static class Settings
    {
        public static string DefaultFromAddress { get; set; } = "";
        public static string DefaultCCAdress { get; set; } = "";
        public static string DefaultSubject { get; set; } = "";
        public static string DefaultBody { get; set; } = "";
        public static string DefaultSignature { get; set; } = "";
        public static bool LogAll { get; set; }
        public static ServerType ServerType { get; set; } = ServerType.SMTP;
        public static string SMTPServer { get; set; } = "";
        public static int SMTPPort { get; set; }
        public static bool SMTPEnableSSL { get; set; }
        public static string SMTPServerUsername { get; set; } = "";
        public static string SMTPServerPassword { get; set; } = "";
        public static string ExchangeServer { get; set; } = "";

        private static string SettingsFileName
        {
            get { return string.Format("{0}\\Settings.xml", Component.ApplicationFolderPath); }
        }

        public static bool HasSettingsFile
        {
            get { return File.Exists(SettingsFileName); }
        }

        private static PropertyInfo[] Values
        {
            get { return Array.FindAll(typeof(Settings).GetProperties(BindingFlags.Public | BindingFlags.Static), p => p.CanWrite); }
        }

        /// <summary>
        /// Without a settings file the current values stay.
        /// </summary>
        public static void LoadSettings()
        {
            if (!HasSettingsFile) return;
            XElement root = XElement.Load(SettingsFileName);
            foreach (PropertyInfo property in Values)
            {
                XElement element = root.Element(property.Name);
                if (element == null) continue;
                property.SetValue(null, property.PropertyType.IsEnum ? Enum.Parse(property.PropertyType, element.Value) : Convert.ChangeType(element.Value, property.PropertyType), null);
            }
        }

        public static void SaveSettings()
        {
            XElement root = new XElement("Settings");
            foreach (PropertyInfo property in Values)
            {
                root.Add(new XElement(property.Name, property.GetValue(null, null)));
            }
            root.Save(SettingsFileName);
        }
    }
}
