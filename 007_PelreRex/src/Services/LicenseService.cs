using System;
using System.IO;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using System.Xml;
using PelreRex.Exceptions;
using PelreRex.Security;
using PelreRex.UI.Forms;

[assembly: InternalsVisibleTo("PelreRex.Tests")]

namespace PelreRex.Services
{
    /// <summary>
    /// Licence of a product on this computer: the licence file, renewed from the licensing web service whenever
    /// LicenseInfo says it needs a new download; a licence that cannot be renewed or is refused stops the product.
    /// </summary>
    public class LicenseService
    {
        /// <summary>
        /// Returns the licence's productInfo; shows the reason of a refusal (unless warnings are suppressed) and
        /// throws ValidateLicenseExException.
        /// </summary>
        public static String ValidateLicenseEx(String productCode)
        {
            try
            {
                LicenseInfo info = LoadLicense(productCode);
                if (info == null || info.NeedsRedownload)
                {
                    String customerCode = info != null ? info.customerCode : Config.ClientCode;
                    if (String.IsNullOrEmpty(customerCode))
                    {
                        using (CustomerCodeForm form = new CustomerCodeForm())
                        {
                            if (form.ShowDialog() == DialogResult.OK) { customerCode = form.CustomerCode; }
                        }
                    }
                    if (String.IsNullOrEmpty(customerCode)) { throw new Exception(Messages.Error_LicenseNotLoaded()); }
                    try { info = DownloadLicense(customerCode, productCode); }
                    catch (ValidateLicenseExException) { throw; }
                    catch (Exception ex)
                    {
                        if (info == null) { throw new Exception(Messages.Error_LicenseDownloadUnexpectedError(ex), ex); }
                        throw new Exception(Messages.Error_LicenseUnableToGetDataFromWebForTooLong(ex, (DateTime.Today - info.lastCheckDate).Days), ex);
                    }
                    info.SaveFile();
                }
                if (info.isLocked) { throw new Exception(info.lockedMessage); }
                if (!info.isActive) { throw new Exception(Messages.Error_LicenseNotActive()); }
                if (info.IsExpired) { throw new Exception(info.expiredMessage); }
                if (info.ActivateWarningMessage && !Config.WarningMessageShown && !Config.SuppressWarnings)
                {
                    MyMessageBox.Warning(info.IsRunningOnBonus ? info.bonusMessage : info.expiringMessage);
                    Config.WarningMessageShown = true;
                }
                return info.productInfo;
            }
            catch (Exception ex)
            {
                ErrorService.StoreErrorLog(ex, productCode, false);
                if (!Config.SuppressWarnings) { MyMessageBox.ErrorBox(ex.Message); }
                throw ex as ValidateLicenseExException ?? new ValidateLicenseExException(ex.Message, ex);
            }
        }

        /// <summary>
        /// Customer code of the product's licence file, else the one given on this run (null when none).
        /// </summary>
        public static String GetCustomerCode(String productCode)
        {
            LicenseInfo info = LoadLicense(productCode);
            return info != null ? info.customerCode : Config.ClientCode;
        }

        private static LicenseInfo LoadLicense(String productCode)
        {
            Config._productCode = productCode;
            if (!LicenseInfo.HasLicenseFile(productCode)) { return null; }
            LicenseInfo info = new LicenseInfo();
            try { info.LoadFromFile(productCode); }
            catch (LicenseFileCorruptedException) { File.Delete(Config.GetLicenseFileName(productCode)); throw; }
            Config._clientCode = info.customerCode;
            return info;
        }

        /// <summary>
        /// Validate.aspx answers the licence XML or a serverError: 1 not found, 2 no more computers, 3 locked here.
        /// </summary>
        private static LicenseInfo DownloadLicense(String customerCode, String productCode)
        {
            String query = String.Format("customerCode={0}&productCode={1}&productVersion={2}&computerName={3}&os={4}&sageVersion={5}",
                Uri.EscapeDataString(customerCode), Uri.EscapeDataString(productCode), Uri.EscapeDataString(Config.ProductVersion),
                Uri.EscapeDataString(Environment.MachineName), Uri.EscapeDataString(OSVersionHelper.GetFriendlyVersion()), Uri.EscapeDataString(Config.SageVersion));
            String xml = DataProtectionService.DecryptText(URLHelper.DownloadServiceResponse(URLHelper.BuildURL(URLHelper.ValidateLicenseURL, URLParameterType.QueryString, query)));

            XmlDocument doc = new XmlDocument();
            doc.XmlResolver = null;
            doc.LoadXml(xml);
            if (doc.GetElementsByTagName("serverError").Count > 0)
            {
                int errorCode = Convert.ToInt32(doc.GetElementsByTagName("errorCode")[0].InnerText);
                String[] refusals = { Messages.Error_LicenseNotFoundOnServer(), Messages.Error_LicenseMaxComputerReachedException(), Messages.Error_LicenseLockedOnThisComputer() };
                if (errorCode >= 1 && errorCode <= refusals.Length) { throw new ValidateLicenseExException(refusals[errorCode - 1]); }
                if (errorCode > 0) { throw new UnknownServerException(errorCode, doc.GetElementsByTagName("errorMessage")[0].InnerText); }
            }

            LicenseInfo info = new LicenseInfo();
            info.LoadFromXML(xml);
            Config._clientCode = customerCode;
            return info;
        }
    }
}
