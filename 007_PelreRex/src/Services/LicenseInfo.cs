/*
 * Holds one license read from an XML document and works out its status from today's date.
 * LoadFromXML copies the child elements of the License element into private fields. LoadFromFile
 * decrypts a per-product file and passes the text to LoadFromXML, and SaveFile encrypts the kept
 * XML text back to that same file name. Status properties such as DaysToExpire, IsExpired,
 * IsRunningOnBonus and RefreshData are worked out again on every read from RealDateTime, and
 * NeedsRedownload combines them. Values stay at their defaults until LoadFromXML runs.
 */
using PelreRex.Exceptions;
using PelreRex.Security;
using System;
using System.IO;
using System.Linq;
using System.Xml;

namespace PelreRex.Services
{   
    class LicenseInfo
    {
        /// <summary>
        /// Names of the elements looked up inside the License element; the seven from
        /// FIELD_IsTrialLicense onward are read only when the License element's version attribute
        /// is "2.0".
        /// </summary>
        public const string FIELD_customerCode = "customerCode";
        public const string FIELD_productCode = "productCode";
        public const string FIELD_productInfo = "productInfo";
        public const string FIELD_reference = "reference";
        public const string FIELD_expiryDate = "expiryDate";
        public const string FIELD_frequencyDays = "frequencyDays";
        public const string FIELD_warnBeforeDays = "warnBeforeDays";
        public const string FIELD_bonusDays = "bonusDays";
        public const string FIELD_isLocked = "isLocked";
        public const string FIELD_isActive = "isActive";
        public const string FIELD_lockedMessage = "lockedMessage";
        public const string FIELD_expiringMessage = "expiringMessage";
        public const string FIELD_expiredMessage = "expiredMessage";
        public const string FIELD_bonusMessage = "bonusMessage";
        public const string FIELD_customMessage = "customMessage";
        public const string FIELD_lastCheckDate = "lastCheckDate";
        public const string FIELD_lastModifiedDate = "lastModifiedDate";
        public const string FIELD_serverTodayDate = "serverTodayDate";
        public const string FIELD_IsTrialLicense = "isTrialLicense";
        public const string FIELD_SetupLink = "setupPageLink";
        public const string FIELD_UpgradeLink = "upgradePageLink";
        public const string FIELD_HomeLink = "homePageLink";
        public const string FIELD_HelpLink = "helpFileLink";
        public const string FIELD_LicenseAgreementPageLink = "licenseAgreementPageLink";
        public const string FIELD_TermsAndConditionsPageLink = "termsAndConditionsPageLink";
        public const string FIELD_PrivacyPolicyPageLink = "privacyPolicyPageLink";

        private string _customerCode;
        public string customerCode { get { return _customerCode; } }
        private string _productCode;
        public string productCode { get { return _productCode; } }
        private string _productInfo;
        public string productInfo { get { return _productInfo; } }
        /// <summary>
        /// Splits again on every call, so "A;B;" gives "A", "B" and "". Before a load _productInfo
        /// is null and this throws.
        /// </summary>
        public string[] ProductInfos { get { return _productInfo.Split(';'); } }
        private string _reference;
        public string reference { get { return _reference; } }

        private DateTime _expiryDate;
        public DateTime expiryDate { get { return _expiryDate; } }
        /// <summary>
        /// Two-digit day, full month name in the current culture and four-digit year, each
        /// separated by " / ".
        /// </summary>
        public string expiryDateDisplay { get { return expiryDate.ToString("dd / MMMM / yyyy"); } }

        private int _frequencyDays;
        public int frequencyDays { get { return _frequencyDays; } }
        private int _warnBeforeDays;
        public int warnBeforeDays { get { return _warnBeforeDays; } }
        private int _bonusDays;
        public int bonusDays { get { return _bonusDays; } }
        private bool _isLocked;
        public bool isLocked { get { return _isLocked; } }
        private bool _isActive;
        public bool isActive { get { return _isActive; } }

        private string _lockedMessage;
        /// <summary>
        /// The stored text goes straight to Messages.Error_LicenseLocked, with no placeholder
        /// substitution, unlike the other message properties.
        /// </summary>
        public string lockedMessage { get { return Messages.Error_LicenseLocked(_lockedMessage); } }
        private string _expiringMessage;
        public string expiringMessage { get { return ParseMessageString(_expiringMessage, GetStandardExpiringMessage()); } }
        private string _expiredMessage;
        public string expiredMessage { get { return ParseMessageString(_expiredMessage, GetStandardExpiredMessage()); } }
        private string _bonusMessage;
        public string bonusMessage { get { return ParseMessageString(_bonusMessage, GetStandardBonusMessage()); } }
        private string _customMessage;
        /// <summary>
        /// There is no standard custom message, so empty stored text gives an empty string.
        /// </summary>
        public string customMessage { get { return ParseMessageString(_customMessage, string.Empty); } }

        private DateTime _lastCheckDate;
        public DateTime lastCheckDate { get { return _lastCheckDate; } }
        public string lastCheckDateDisplay { get { return lastCheckDate.ToString("dd / MMMM / yyyy @ HH:mm"); } }
        private DateTime _lastModifiedDate;
        public DateTime lastModifiedDate { get { return _lastModifiedDate; } }
        public string lastModifiedDateDisplay { get { return lastModifiedDate.ToString("dd / MMMM / yyyy @ HH:mm"); } }

        private string _xml;
        public string XML { get { return _xml; } }

        private DateTime _serverDate;
        public DateTime ServerDate { get { return _serverDate; } }

        private int _daysDifferenceWithServer;
        public int DaysDifferenceWithServer { get { return _daysDifferenceWithServer; } }
        /// <summary>
        /// LoadFromXML sets the offset to zero, so after a load this equals DateTime.Now; every
        /// date-based status property measures time through it.
        /// </summary>
        public DateTime RealDateTime { get { return DateTime.Now.AddDays(_daysDifferenceWithServer); } }

        private bool _isTrialLicense;
        public bool IsTrialLicense { get { return _isTrialLicense; } }
                    
        private string _setupLink;
        public string SetupLink { get { return _setupLink; } }
        private string _upgradeLink;
        public string UpgradeLink { get { return _upgradeLink; } }
        private string _homeLink;
        public string HomeLink { get { return _homeLink; } }
        private string _helpLink;
        public string HelpLink { get { return _helpLink; } }
        private string _licenseAgreementPageLink;
        public string LicenseAgreementPageLink { get { return _licenseAgreementPageLink; } }
        private string _termsAndConditionsPageLink;
        public string TermsAndConditionsPageLink { get { return _termsAndConditionsPageLink; } }
        private string _privacyPolicyPageLink;
        public string PrivacyPolicyPageLink { get { return _privacyPolicyPageLink; } }
    

        public int DaysToExpire
        {
            get
            {
                // GetDateFromXML keeps only the date, so expiry is at midnight and the difference
                // is a whole number of days: expiry three days ahead gives 3, yesterday gives -1.
                TimeSpan difference = _expiryDate - RealDateTime.Date;
                return Convert.ToInt32(difference.TotalDays);
            }
        }

        public Boolean ActivateWarningMessage
        {
            get
            {
                // True before and after expiry alike: with warnBeforeDays 5, a DaysToExpire of 3
                // or of -10 both give true.
                return (DaysToExpire <= _warnBeforeDays);
            }
        }

        public Boolean IsExpired
        {
            get
            {
                // The bonus days push expiry back: with bonusDays 5, DaysToExpire -3 is not
                // expired and -6 is; 0 or more is never expired.
                if (DaysToExpire < 0)
                {
                    if (Math.Abs(DaysToExpire) <= bonusDays) { return false; }
                    else { return true; }
                }
                return false;
            }
        }

        public Boolean IsRunningOnBonus
        {
            get
            {
                if (bonusDays <= 0) { return false; } //nie ma zadnego bonusu
                // The expiry day itself (DaysToExpire 0) already counts as bonus time here: with
                // bonusDays 5, values from 0 down to -5 give true.
                if (DaysToExpire <= 0)
                {
                    if (Math.Abs(DaysToExpire) <= bonusDays) { return true; }
                    else { return false; }
                }

                return false;
            }
        }

        public Boolean RefreshData
        {
            get
            {
                // Because lastCheckDate is parsed without its time, the 60 minutes run from
                // midnight of the check day, so this is true once the clock passes 01:00 that day.
                if ((RealDateTime - _lastCheckDate).TotalMinutes > 60) { return true; }
                return false;
            }
        }
        
        internal Boolean NeedsRedownload
        {
            get
            {
                // Any one condition is enough: expired, inside the warning window, a stale check,
                // inactive or locked.
                return (this.IsExpired || this.ActivateWarningMessage || this.RefreshData || !this.isActive || this.isLocked);
            }
        }
          

        public void LoadFromXML(string xml)
        {
            try
            {
                // Kept before parsing so that XML and SaveFile return exactly the text that was
                // given.
                _xml = xml;

                XmlDocument xmlDoc = new XmlDocument();
                // With no resolver the parser does not fetch external resources the document
                // refers to, such as DTDs.
                xmlDoc.XmlResolver = null;
                xmlDoc.LoadXml(xml);

                // Takes the first License element anywhere in the document; if there is none the
                // indexer gives null and the next lookup throws into the catch below.
                XmlElement licenseNode = (XmlElement)xmlDoc.GetElementsByTagName("License")[0];

                // Each lookup reads the text of the first matching descendant. A missing element
                // throws a null reference, and non-numeric text in the Convert.ToInt32 lines
                // throws FormatException; the catch below handles both.
                _customerCode = ((XmlElement)licenseNode.GetElementsByTagName(FIELD_customerCode)[0]).InnerText;
                _productCode = ((XmlElement)licenseNode.GetElementsByTagName(FIELD_productCode)[0]).InnerText;
                _productInfo = ((XmlElement)licenseNode.GetElementsByTagName(FIELD_productInfo)[0]).InnerText;
                _reference = ((XmlElement)licenseNode.GetElementsByTagName(FIELD_reference)[0]).InnerText;
                _expiryDate = GetDateFromXML(licenseNode, FIELD_expiryDate);
                _frequencyDays = Convert.ToInt32(((XmlElement)licenseNode.GetElementsByTagName(FIELD_frequencyDays)[0]).InnerText);
                _warnBeforeDays = Convert.ToInt32(((XmlElement)licenseNode.GetElementsByTagName(FIELD_warnBeforeDays)[0]).InnerText);
                _bonusDays = Convert.ToInt32(((XmlElement)licenseNode.GetElementsByTagName(FIELD_bonusDays)[0]).InnerText);
                _isLocked = GetBooleanFromXML(licenseNode, FIELD_isLocked);
                _isActive = GetBooleanFromXML(licenseNode, FIELD_isActive);
                _lockedMessage = ((XmlElement)licenseNode.GetElementsByTagName(FIELD_lockedMessage)[0]).InnerText;
                _expiringMessage = ((XmlElement)licenseNode.GetElementsByTagName(FIELD_expiringMessage)[0]).InnerText;
                _expiredMessage = ((XmlElement)licenseNode.GetElementsByTagName(FIELD_expiredMessage)[0]).InnerText;
                _bonusMessage = ((XmlElement)licenseNode.GetElementsByTagName(FIELD_bonusMessage)[0]).InnerText;
                _customMessage = ((XmlElement)licenseNode.GetElementsByTagName(FIELD_customMessage)[0]).InnerText;
                _lastCheckDate = GetDateFromXML(licenseNode, FIELD_lastCheckDate);
                _lastModifiedDate = GetDateFromXML(licenseNode, FIELD_lastModifiedDate);
                _serverDate = GetDateFromXML(licenseNode, FIELD_serverTodayDate);

                if(_productInfo == null) { _productInfo = string.Empty; }

                // Only the exact attribute value "2.0" reads the trial flag and links; any other
                // or absent version leaves them false and empty, so those elements are not
                // required.
                if (licenseNode.GetAttribute("version") == "2.0")
                {
                    _isTrialLicense = GetBooleanFromXML(licenseNode, FIELD_IsTrialLicense);
                    _setupLink = ((XmlElement)licenseNode.GetElementsByTagName(FIELD_SetupLink)[0]).InnerText;
                    _upgradeLink = ((XmlElement)licenseNode.GetElementsByTagName(FIELD_UpgradeLink)[0]).InnerText;
                    _homeLink = ((XmlElement)licenseNode.GetElementsByTagName(FIELD_HomeLink)[0]).InnerText;
                    _helpLink = ((XmlElement)licenseNode.GetElementsByTagName(FIELD_HelpLink)[0]).InnerText;
                    _licenseAgreementPageLink = ((XmlElement)licenseNode.GetElementsByTagName(FIELD_LicenseAgreementPageLink)[0]).InnerText;
                    _termsAndConditionsPageLink = ((XmlElement)licenseNode.GetElementsByTagName(FIELD_TermsAndConditionsPageLink)[0]).InnerText;
                    _privacyPolicyPageLink = ((XmlElement)licenseNode.GetElementsByTagName(FIELD_PrivacyPolicyPageLink)[0]).InnerText;                    
                }
                else
                {
                    _isTrialLicense = false;
                    _setupLink = string.Empty;
                    _upgradeLink = string.Empty;
                    _homeLink = string.Empty;
                    _helpLink = string.Empty;
                    _licenseAgreementPageLink = string.Empty;
                    _termsAndConditionsPageLink = string.Empty;
                    _privacyPolicyPageLink = string.Empty;
                }

                _daysDifferenceWithServer = 0;
            }
            catch (Exception e) 
            { 
                // The original exception is logged here. Callers get only
                // LicenseFileCorruptedException, without the original attached.
                ErrorService.StoreErrorLog(e, Config._productCode, true);
                throw new LicenseFileCorruptedException(); ;
            }
        }
        
        internal void LoadFromFile(string productCode)
        {
            // Existence is checked first so a missing file gets its own exception; the text read
            // is the encrypted form that SaveFile writes.
            if (!HasLicenseFile(productCode)) { throw new LicenseFileMissingException(); }
            string encodedContent = File.ReadAllText(Config.GetLicenseFileName(productCode));
            LoadFromXML(DataProtectionService.DecryptText(encodedContent));
        }

        public void SaveFile()
        {
            try
            {
                // With online-only validation configured, the license is never written to disk.
                if (Config._validateOnLineOnly) { return; }
                string encodedContent = DataProtectionService.EncryptText(this._xml);
                // The file name comes from the loaded productCode, the same name LoadFromFile
                // reads for that product. Any failure here, including in EncryptText, is wrapped
                // together with the base application path.
                File.WriteAllText(Config.GetLicenseFileName(productCode), encodedContent);
            }
            catch (Exception e) { throw new UnableToSaveDataOnCommonAppFolder(Config.GetBaseApplicationPath(), e); }
        }

        private DateTime GetDateFromXML(XmlElement licenseNode, string nodeName)
        {
            // This lookup is outside the try, so a missing element fails with a null reference
            // instead of the wrapped parse message.
            string text = ((XmlElement)licenseNode.GetElementsByTagName(nodeName)[0]).InnerText;
            try
            {
                // Empty and all-zero dates become DateTime.MinValue; as an expiry date this makes
                // DaysToExpire a very large negative number.
                if (String.IsNullOrEmpty(text)) { return DateTime.MinValue; }
                if (text == "0000-00-00") { return DateTime.MinValue; }
                if (text == "0000-00-00 00:00:00") { return DateTime.MinValue; }               

                // Anything from the first space on, such as a time of day, is dropped.
                if (text.Contains(" "))
                {
                    text = text.Substring(0, text.IndexOf(" ")).Trim();
                }

                // Expects day/month/year: parts[0] is the day, parts[1] the month and parts[2] the
                // year. Fewer than three parts or out-of-range values throw and are rethrown with
                // the offending text.
                string[] dateParts = text.Split('/'); 
                return new DateTime(Convert.ToInt32(dateParts[2]), Convert.ToInt32(dateParts[1]), Convert.ToInt32(dateParts[0]));
            }
            catch (Exception ex)
            {
                throw new Exception(string.Format("Error when parsing date: {0} - {1}", text, ex.Message), ex);
            }
        }

        private Boolean GetBooleanFromXML(XmlElement licenseNode, string nodeName)
        {
            string text = ((XmlElement)licenseNode.GetElementsByTagName(nodeName)[0]).InnerText;
            // Only empty text, "0" and "false" in any case read as false; anything else, for
            // example "no" or "2", reads as true.
            if (String.IsNullOrEmpty(text)) { return false; }
            if (text == "0") { return false;  }
            if (text.ToLower() == "false") { return false; }
            return true;
        }

        /// <summary>
        /// The standard texts are rebuilt on every read from the current DaysToExpire, so they
        /// change from day to day.
        /// </summary>
        private string GetStandardBonusMessage()
        {
            return Messages.Error_StandardBonusMessage(this.DaysToExpire, this.bonusDays);
        }

        private string GetStandardExpiringMessage() 
        {
            return Messages.Error_StandardExpiringMessage(this.DaysToExpire);
        }

        private string GetStandardExpiredMessage()
        {
            return Messages.Error_StandardExpiredMessage(this.DaysToExpire);
        }

        private string ParseMessageString(string message, string standardMessage)
        {
            try
            {
                // Empty stored text returns the standard text unchanged.
                if (string.IsNullOrEmpty(message)) { return standardMessage; }

                // Example: "Expires in #DD# days#NL#" with DaysToExpire -2 becomes "Expires in 2
                // days" followed by a line break. The sign is dropped, so days before and after
                // expiry read the same.
                message = message.Replace("#DD#", Math.Abs(this.DaysToExpire).ToString());
                message = message.Replace("#BD#", Math.Abs(this.bonusDays).ToString());
                message = message.Replace("#ED#", this.expiryDateDisplay);
                message = message.Replace("#NL#", Environment.NewLine);
                return message;
            }
            catch (Exception) { return standardMessage; }
        }

        public static bool HasLicenseFile(string productCode)
        {
            return File.Exists(Config.GetLicenseFileName(productCode));
        }
    }
}
