using System;
using System.IO;
using System.Collections.Generic;
using System.Security.AccessControl;
using PelreRex.Services;
using PelreRex.Exceptions;
using System.Runtime.InteropServices;

namespace PelreRex
{
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    public class Config
    {
        private static Boolean _warningMessageShown = false;
        private static Boolean _suppressWarnings = false;
        internal static Boolean _validateOnLineOnly = false;

        /// <summary>
        /// Indicates if trial warning message has been shown or not
        /// </summary>
        public static Boolean WarningMessageShown
        {
            get { return _warningMessageShown; }
            set { _warningMessageShown = value; }
        }

        /// <summary>
        /// Indicates if appearance of system messages are blocked
        /// </summary>
        public static Boolean SuppressWarnings
        {
            get { return _suppressWarnings; }
            set { _suppressWarnings = value; }
        }

        /// <summary>
        /// Contains details of product used when no license file is found on the computer using Customer Code
        /// </summary>
        internal static LicenseInfos _onLineFiles;
        internal static LicenseInfos OnLineFiles
        {
            get
            {
                if (_onLineFiles == null)
                {
                    _onLineFiles = new LicenseInfos();
                }
                return _onLineFiles;
            }
        }

        public static bool ValidateOnLineOnly
        {
            get { return _validateOnLineOnly; }
        }

        /// <summary>
        /// Associates this license with a product
        /// </summary>
        internal static String _productCode;
        public static String ProductCode 
        { 
            get 
            {
                if (String.IsNullOrEmpty(_productCode))
                {
                    throw new Exception("Licensing System Library has not been Initialized!");
                }
                return _productCode;
            } 
        }

        /// <summary>
        /// Associates this license with a specific version of the product
        /// </summary>
        internal static String _productVersion;
        public static String ProductVersion
        {
            get
            {
                if (String.IsNullOrEmpty(_productVersion))
                {
                    _productVersion = System.Windows.Forms.Application.ProductVersion;
                }
                return _productVersion; 
            }
        }

        /// <summary>
        /// Associates this license with a specific user account
        /// </summary>
        internal static String _clientCode;
        public static String ClientCode
        {
            get { return _clientCode; }
        }

        /// <summary>
        /// Allows for Base Url to be overwritten
        /// </summary>
        private static String _baseURLOverwrite;
        public static String BaseURLOverwrite
        {
            get { return _baseURLOverwrite; }
            set { _baseURLOverwrite = value; }
        }

        /// <summary>
        /// Sage Version
        /// </summary>
        private static String _sageVersion = String.Empty;
        public static String SageVersion
        {
            get
            {
                if (String.IsNullOrEmpty(_sageVersion) && !DisableSageVersionDetection)
                {
                    _sageVersion = SageVersionDetector.DetectSageVersionsToString();
                }

                return _sageVersion;
            }
            set { _sageVersion = value; }
        }


        private static Boolean _disableSageVersionDetection;
        public static Boolean DisableSageVersionDetection
        {
            get { return Config._disableSageVersionDetection; }
            set { Config._disableSageVersionDetection = value; }
        }

        /// <summary>
        /// Determines where all licenses files are stored
        /// </summary>
        private static String _licenseInfoFilePath;
        public static String LicenseInfoFilePath
        {
            get
            {
                if (!String.IsNullOrEmpty(_licenseInfoFilePath))
                {
                    if (Directory.Exists(_licenseInfoFilePath))
                    {
                        if (_licenseInfoFilePath.EndsWith(@"\"))
                        {
                            return _licenseInfoFilePath.Substring(0, _licenseInfoFilePath.Length - 1);
                        }
                        else
                        {
                            return _licenseInfoFilePath;
                        }
                        
                    }
                }

                return GetBaseApplicationPath();
            }
            set { _licenseInfoFilePath = value; }
        }

        private static Boolean _doNotShowLicenseAgreement = false;
        public static Boolean DoNotShowLicenseAgreement
        {
            get { return Config._doNotShowLicenseAgreement; }
            set { Config._doNotShowLicenseAgreement = value; }
        }

        #region internal methods

        /// <summary>
        /// Base Application Path
        /// </summary>
        /// <returns></returns>
        internal static String GetBaseApplicationPath()
        {
            string applicationPath = String.Format(@"{0}\ObderixCloud", Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData));

            try
            {
                if (!Directory.Exists(applicationPath))
                {
                    Directory.CreateDirectory(applicationPath);

                    DirectorySecurity securityRules = Directory.GetAccessControl(applicationPath);

                    securityRules.AddAccessRule(new FileSystemAccessRule("Users", FileSystemRights.FullControl, InheritanceFlags.None, PropagationFlags.None, AccessControlType.Allow));
                    securityRules.AddAccessRule(new FileSystemAccessRule("Users", FileSystemRights.FullControl, InheritanceFlags.ContainerInherit | InheritanceFlags.ObjectInherit, PropagationFlags.InheritOnly, AccessControlType.Allow));

                    Directory.SetAccessControl(applicationPath, securityRules);
                }

                //Move license file to more secure location
                try
                {
                    String oldPath = String.Format(@"{0}\{1}_License", Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), Config.ProductCode);
                    if (File.Exists(oldPath))
                    {
                        String newFilePath = String.Format(@"{0}\{1}_License", applicationPath, Config.ProductCode);
                        File.Move(oldPath, newFilePath);
                    }
                }
                catch (Exception) { }

                return applicationPath;
            }
            catch (Exception ex)
            {
                throw new UnableToSaveDataOnCommonAppFolder(applicationPath, ex);
            }
        }
       

        internal static String GetLicenseFileName(String productCode)
        {
            return String.Format(@"{0}\{1}_License", Config.LicenseInfoFilePath, productCode);
        }

        internal static String GetSettingsFileName(String productCode)
        {
            String filePath = GetBaseApplicationPath();

            filePath = String.Format(@"{0}\{1}_License_{2}.settings", filePath, productCode, Environment.UserName);

            return filePath;
        }

        internal static String GetLicenseAgreedFileName(String productCode)
        {
            String filePath = GetBaseApplicationPath();

            filePath = String.Format(@"{0}\{1}_LicenseAgreed_{2}.xml", filePath, productCode, Environment.UserName);

            return filePath;
        }

        internal static String GetLicenseErrorLogFileName(String productCode)
        {
            String filePath = GetBaseApplicationPath();

            filePath = String.Format(@"{0}\{1}_LicenseErrorLog.log", filePath, productCode);

            return filePath;
        }

        public static List<String> GetOnLineInfos()
        {
            List<String> List = new List<String>();
            foreach (LicenseInfo info in OnLineFiles)
            {
                List.Add(String.Format("{0}", info.productCode));
            }
            return List;
        }
        #endregion
    }
}
