/*
 * Checks an installed product's version against an XML product description fetched from a version
 * service. The ValidateProductVersion overloads fill in the product code and version from Config
 * or Application, then call the three-argument overload. That overload gets the XML through
 * DownloadProductInfo, which decrypts the response and rejects server errors, and parses it into a
 * ProductkInfo that compares latestVersion with the caller's version. When the server holds a
 * newer version, a dialog offers to open the upgrade link. Failures become a false result, with a
 * message only when showMessages is true. GetProductInfo returns the parsed data without any
 * version comparison.
 */
using System;
using System.Xml;
using System.Windows.Forms;


using PelreRex.Exceptions;
using PelreRex.Security;
using PelreRex.UI.Forms;
using PelreRex.UI.Controls;

namespace PelreRex.Services
{
    /// <summary>
    /// Class to hold product version info.
    /// </summary>
    public class ProductkInfo
    {
        // Element names
        public const string FIELD_Code = "productCode";
        public const string FIELD_Name = "productName";
        public const string FIELD_Description = "productDescription";
        public const string FIELD_LatestVersion = "latestVersion";

        /// <summary>
        /// These two elements are read through GetBooleanFromXML and GetIntFromXML, so an empty
        /// element gives false or 0 instead of failing.
        /// </summary>
        public const string FIELD_IsActive = "isActive";
        public const string FIELD_AllowDayTrials = "allowDayTrials";

        public const string FIELD_SetupLink = "setupPageLink";
        public const string FIELD_UpgradeLink = "upgradePageLink";
        public const string FIELD_HomeLink = "homePageLink";
        public const string FIELD_HelpLink = "helpFileLink";

        public const string FIELD_LicenseAgreementPageLink = "licenseAgreementPageLink";
        public const string FIELD_TermsAndConditionsPageLink = "termsAndConditionsPageLink";
        public const string FIELD_PrivacyPolicyPageLink = "privacyPolicyPageLink";

        // Member variables initialization
        #region Member variables initialization

        private string _code = string.Empty;
        private string _name = string.Empty;
        private string _description = string.Empty;
        private string _latestVersion = string.Empty;
        /// <summary>
        /// Has no initializer, so it stays null when the one-argument constructor is used.
        /// </summary>
        private string _currentVersion;

        private string _setupLink = string.Empty;
        private string _upgradeLink = string.Empty;
        private string _homeLink = string.Empty;
        private string _helpLink = string.Empty;

        private string _licenseAgreementPageLink = string.Empty;
        private string _termsAndConditionsPageLink = string.Empty;
        private string _privacyPolicyPageLink = string.Empty;

        /// <summary>
        /// Holds the sign of comparing latestVersion with the caller's version, where positive
        /// means the server is newer. It stays 0 when no comparison is made, so UpgradeAvailable is
        /// then false.
        /// </summary>
        private int _compareResult = 0;

        private bool _isActive = false;
        private int _allowTrialDays = 0;

        #endregion

        // Read only properties
        #region Properties
        /// <summary>
        /// Product code
        /// </summary>
        public string Code { get { return _code; } }

        /// <summary>
        /// Product name
        /// </summary>
        public string Name { get { return _name; } }

        /// <summary>
        /// Product description
        /// </summary>
        public string Description { get { return _description; } }

        /// <summary>
        /// Latest product version
        /// </summary>
        public string LatestVersion { get { return _latestVersion; } }

        /// <summary>
        /// Product current version
        /// </summary>
        public string CurrentVersion { get { return _currentVersion; } }

        /// <summary>
        /// Setup WebPage link
        /// </summary>
        public string SetupLink { get { return _setupLink; } }

        /// <summary>
        /// Upgrade WebPage link
        /// </summary>
        public string UpgradeLink { get { return _upgradeLink; } }

        /// <summary>
        /// Home WebPage link
        /// </summary>
        public string HomeLink { get { return _homeLink; } }

        /// <summary>
        /// Help WebPage link
        /// </summary>
        public string HelpLink { get { return _helpLink; } }

        /// <summary>
        /// License Agreement WebPage link
        /// </summary>
        public string LicenseAgreementPageLink { get { return _licenseAgreementPageLink; } }

        /// <summary>
        /// Terms and Conditions WebPage link
        /// </summary>
        public string TermsAndConditionsPageLink { get { return _termsAndConditionsPageLink; } }

        /// <summary>
        /// Privacy Policy WebPage link
        /// </summary>
        public string PrivacyPolicyPageLink { get { return _privacyPolicyPageLink; } }

        /// <summary>
        /// Indicates if upgrade is available
        /// </summary>
        public bool UpgradeAvailable { get { return (_compareResult > 0); } }

        /// <summary>
        /// Indicates if the product is ACTIVE
        /// </summary>
        public bool IsActive { get { return _isActive; } }

        /// <summary>
        /// Allowed trial days for the product.
        /// </summary>
        public int AllowTrialDays { get { return _allowTrialDays; } }
        #endregion

        /// <summary>
        /// Only parses the XML; CurrentVersion stays null and UpgradeAvailable false.
        /// </summary>
        public ProductkInfo(string xml)
        {
            LoadXml(xml);
        }

        /// <summary>
        /// LoadXml must run before Compare, because Compare reads LatestVersion. For example, with
        /// latestVersion "2.1.0" and a caller at "2.0.5" the result is positive, and an upgrade
        /// link is then required. A caller at "2.2" gives a negative result and throws.
        /// </summary>
        public ProductkInfo(string xml, string callingProductVersion)
        {
            LoadXml(xml);

            _currentVersion = callingProductVersion;
            _compareResult = Compare(callingProductVersion);

            #region Exceptions
            if (_compareResult < 0) throw new VersionCheckServerVersionIsLowerException(LatestVersion, _currentVersion);
            if (_compareResult > 0 && string.IsNullOrEmpty(_upgradeLink)) throw new VersionCheckNoUpgradeLinkException();
            #endregion
        }

        /// <summary>
        /// Each field is the InnerText of the first element with that name under the first
        /// ProductInfo element. A missing element makes the indexer return null and the InnerText
        /// access throw. That error, like any XML parse error, is wrapped in
        /// VersionCheckXMLReadingException.
        /// </summary>
        private void LoadXml(string xml)
        {
            try
            { 
                XmlDocument doc = new XmlDocument();
                doc.LoadXml(xml);

                // GetElementsByTagName searches all descendants, so the first match in document
                // order is used even if it is nested deeper.
                XmlElement prodInfoNode = (XmlElement)doc.GetElementsByTagName("ProductInfo")[0];

                _code = ((XmlElement)prodInfoNode.GetElementsByTagName(FIELD_Code)[0]).InnerText;
                _name = ((XmlElement)prodInfoNode.GetElementsByTagName(FIELD_Name)[0]).InnerText;
                _description = ((XmlElement)prodInfoNode.GetElementsByTagName(FIELD_Description)[0]).InnerText;

                // Version
                _latestVersion = ((XmlElement)prodInfoNode.GetElementsByTagName(FIELD_LatestVersion)[0]).InnerText;

                // Links: Setup | Upgrade | Home


                _setupLink = ((XmlElement)prodInfoNode.GetElementsByTagName(FIELD_SetupLink)[0]).InnerText;
                _upgradeLink = ((XmlElement)prodInfoNode.GetElementsByTagName(FIELD_UpgradeLink)[0]).InnerText;
                _homeLink = ((XmlElement)prodInfoNode.GetElementsByTagName(FIELD_HomeLink)[0]).InnerText;
                _helpLink = ((XmlElement)prodInfoNode.GetElementsByTagName(FIELD_HelpLink)[0]).InnerText;


                // WEB PAGES (SPEC DOC: 3b.1)
                _licenseAgreementPageLink = ((XmlElement)prodInfoNode.GetElementsByTagName(FIELD_LicenseAgreementPageLink)[0]).InnerText;
                _termsAndConditionsPageLink = ((XmlElement)prodInfoNode.GetElementsByTagName(FIELD_TermsAndConditionsPageLink)[0]).InnerText;
                _privacyPolicyPageLink = ((XmlElement)prodInfoNode.GetElementsByTagName(FIELD_PrivacyPolicyPageLink)[0]).InnerText;



                _isActive = GetBooleanFromXML(prodInfoNode, FIELD_IsActive);
                _allowTrialDays = GetIntFromXML(prodInfoNode, FIELD_AllowDayTrials);
            }
            catch (Exception err)
            {
                throw new VersionCheckXMLReadingException(err);
            }
        }

        /// <summary>
        /// An empty string, "0" or any casing of "false" gives false; any other text, such as "1"
        /// or "yes", gives true.
        /// </summary>
        private bool GetBooleanFromXML(XmlElement licenseNode, string nodeName)
        {
            string content = ((XmlElement)licenseNode.GetElementsByTagName(nodeName)[0]).InnerText;

            if (string.IsNullOrEmpty(content)) return false;

            if (content == "0") return false;
            if (content.ToLower() == "false") return false;

            // return TRUE for everything else
            return true;
        }

        /// <summary>
        /// Empty text gives 0. Non-numeric text such as "ten", or a value beyond the int range,
        /// makes Convert.ToInt32 throw, and LoadXml wraps that exception.
        /// </summary>
        private int GetIntFromXML(XmlElement licenseNode, string nodeName)
        {
            string content = ((XmlElement)licenseNode.GetElementsByTagName(nodeName)[0]).InnerText;

            if (string.IsNullOrEmpty(content)) return 0;

            return Convert.ToInt32(content);
        }

        /// <summary>
        /// Relies on System.Version, which accepts two to four numeric parts, so "2" alone or
        /// "1.0-beta" throws. Parts compare numerically, so "1.10" is newer than "1.9". Every
        /// failure, including the empty-version exception thrown inside this try, reaches the
        /// caller wrapped in VersionCheckCompareException.
        /// </summary>
        private int Compare(string version)
        {
            try
            {
                if (string.IsNullOrEmpty(LatestVersion)) throw new VersionCheckNoVersionOnServerException();
                
                Version version2 = new Version(version);

                return new Version(LatestVersion).CompareTo(version2);
            }
            catch (Exception err)
            {
                throw new VersionCheckCompareException(err);
            }
        }
    }

    /// <summary>
    /// Version check services library.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class VersionCheckServices
    {
        #region Version check methods

        /// <summary>
        /// Uses the configured code and version, and stays silent.
        /// </summary>
        public static bool ValidateProductVersion()
        {
            return ValidateProductVersion(Config.ProductCode, Config.ProductVersion, false);
        }

        public static bool ValidateProductVersion(bool showMessages)
        {
            return ValidateProductVersion(Config.ProductCode, Config.ProductVersion, showMessages);
        }

        /// <summary>
        /// These two overloads take the version from Application.ProductVersion rather than
        /// Config.ProductVersion.
        /// </summary>
        public static bool ValidateProductVersion(string productCode) 
        { 
            return ValidateProductVersion(productCode, Application.ProductVersion, false);
        }

        public static bool ValidateProductVersion(string productCode, bool showMessages)
        {
            return ValidateProductVersion(productCode, Application.ProductVersion, showMessages);
        }

        /// <summary>
        /// Returns true when the upgrade page was opened or the product is already current. Returns
        /// false when the check is skipped by settings, the dialog is declined, or anything throws.
        /// </summary>
        public static bool ValidateProductVersion(string productCode, string productVersion, bool showMessages)
        {
            try
            {
                // SPEC: 4j.2.x (requirements.3 Silent Mode)
                if (!showMessages && Settings.DoNotCheckForUpgrades) return false;

                // The constructor throws when the server version is lower than the caller's or an
                // upgrade has no link. Both cases end in the catch below.
                ProductkInfo prodInfo = new ProductkInfo(DownloadProductInfo(productCode), productVersion);

                if (prodInfo.UpgradeAvailable)
                {
                    // 4j.2.4 Upgrade Version
                    DownloadUpgradeForm form = new DownloadUpgradeForm();
                    form.InitializeForm(prodInfo);


                    // Only an OK result opens the upgrade link; closing or cancelling the dialog
                    // returns false.
                    if (form.ShowDialog() == DialogResult.OK)
                    {
                        URLHelper.OpenLink(prodInfo.UpgradeLink);
                        return true;
                    }
                    else
                    {
                        return false;
                    }
                }
                else
                {
                    // 4j.2.5 Running Latest Version
                    if (showMessages)
                    {
                        // Confirms the latest version only on a manual check; silent checks just
                        // return true.
                        MyMessageBox.Show(Messages.Message_VersionCheckLatestVersionRunning(prodInfo.LatestVersion));
                    }

                    return true;
                }
            }
            catch (Exception err)
            {
                // 9a.2.4 An unhandled exception
                // 9a.2.5 No upgrade link or a regular upgrade check but no Internet connectivity.
                if (showMessages) // Regular upgrade checks are silent, but when checked manually all errors are shown.
                {
                    //4j.2.2.1 when there is no internet connection
                    MyMessageBox.Show(Messages.Message_VersionCheckUnexpectedError(err));
                }

                // Exceptions are swallowed here, so callers see only a false result.
                return false;
            }
        }
        #endregion

        /// <summary>
        /// Builds the request by appending the productCode query parameter to the service URL,
        /// decrypts the response, and parses it once here to look for a serverError element. The
        /// same XML is parsed again later by ProductkInfo.
        /// </summary>
        private static string DownloadProductInfo(string productCode)
        {
            string xmlResult = string.Empty;
            int errorCode = 0;
            string errorMessage = string.Empty;

            try
            {
                // A download, decryption or XML parse failure, including a non-numeric errorCode,
                // is wrapped in ProductInfoDownloadException by the catch below.
                xmlResult = DataProtectionService.DecryptText(URLHelper.DownloadServiceResponse(URLHelper.ValidateVersionURL + string.Format("?productCode={0}", productCode)));

                // Check For server errors
                XmlDocument doc = new XmlDocument();
                doc.LoadXml(xmlResult);

                if (doc.GetElementsByTagName("serverError").Count > 0)
                {
                    XmlElement serverErrorNode = (XmlElement)doc.GetElementsByTagName("serverError")[0];
                    XmlElement errorCodeNode = (XmlElement)serverErrorNode.GetElementsByTagName("errorCode")[0];
                    XmlElement errorMessageNode = (XmlElement)serverErrorNode.GetElementsByTagName("errorMessage")[0];

                    errorCode = Convert.ToInt32(errorCodeNode.InnerText);
                    errorMessage = errorMessageNode.InnerText;
                }
            }
            catch (Exception err)
            {
                throw new ProductInfoDownloadException(err);
            }

            // This check sits outside the try, so these exceptions reach the caller unwrapped. An
            // errorCode of 0 or below counts as no error and the XML is returned.
            if (errorCode > 0)
            {
                // Product Not Found [errorCode = 1]
                if (errorCode == 1)
                {
                    throw new VersionCheckProductNotFoundException();
                }
                else
                {
                    // Every positive code other than 1 is reported with the server's own message.
                    throw new UnknownServerException(errorCode, errorMessage);
                }
            }

            return xmlResult;
        }

        public static ProductkInfo GetProductInfo()
        {
            return GetProductInfo(Config.ProductCode);
        }

        /// <summary>
        /// Unlike ValidateProductVersion, this catches nothing, so download and parse exceptions
        /// reach the caller.
        /// </summary>
        public static ProductkInfo GetProductInfo(string productCode)
        {
            return new ProductkInfo(DownloadProductInfo(productCode));
        }
    }
}
