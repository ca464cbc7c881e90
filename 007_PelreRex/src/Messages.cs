using System;
using System.Collections.Generic;
using System.Text;
using PelreRex.Services;

namespace PelreRex
{
    /// <summary>
    /// List of messages to be shown to user
    /// </summary>
    internal class Messages
    {
        public static String Error_UnableToSaveDataOnCommonAppFolder(String path, Exception ex)
        {
            return String.Format("The application cannot save data on the common application folder [{1}]{0}{0}" +
                "The application cannot work without saving information at this location.{0}{0}" +
                "If you are in a network or hosted environment contact your network administrator and request full access to the location specified above.{0}{0}" +
                "If you are running your own computer, log-in as administrator and give full access to the location specified above.{0}{0}" +
                "Contact Brightfield Software support at support@brightfield.example for additional help.{0}{0}" +
                "Error Message:{0}{2}",
                Environment.NewLine, path, ex.Message);
        }

        public static String Error_NoInternetConnection()
        {
            return String.Format("There is no Internet Connection available. Please check your Internet settings.",
                Environment.NewLine);
        }

        public static String Error_DownloadProductInfoUnexpectedError(Exception ex)
        {
            return String.Format("Unexpected error while downloading product info, see details below:{0}{0}{1}", Environment.NewLine, ex.Message);
        }

        public static String Error_EncryptioneError(Exception ex)
        {
            return String.Format("Following error occurred while attempting to encrypt the supplied text.{0}{0}" +
                "Error Message:{0}{1}", Environment.NewLine, ex.Message);
        }

        public static String Error_DecryptionError(Exception ex)
        {
            return String.Format("Following error occurred while attempting to decrypt the supplied text.{0}{0}" +
                "Please ensure that the supplied text was previously encrypted using this service.{0}{0}" +
                "Error Message:{0}{1}", Environment.NewLine, ex.Message);
        }

        public static String Error_SageVersionDetectionException(Exception ex)
        {
            return String.Format("Could not detect Sage version installed for the following error occurred:{0}{0}{1}", Environment.NewLine, ex.Message);
        }

        public static String Error_LicenseUnableToGetDataFromWeb(Exception ex, String expiredMessage)
        {
            return String.Format("{0}{1}{1}Unable to get latest data from web-service for the following error:{1}{1}{2}{1}{1}Please contact Brightfield support desk.", expiredMessage, Environment.NewLine, ex.Message);
        }
        public static String Error_LicenseUnableToGetDataFromWebForTooLong(Exception ex, int daysFromLastContact)
        {
            return String.Format("It has been {0} days since the license could be validated on-line.{1}{1}Unable to get latest data from web-service for the following error:{1}{1}{2}{1}{1}Please contact Brightfield support desk.", daysFromLastContact, Environment.NewLine, ex.Message);
        }

        public static String Error_LicenseDownloadUnexpectedError(Exception ex)
        {
            return String.Format("Unexpected error while downloading license, see details below:{0}{0}{1}", Environment.NewLine, ex.Message);
        }

        public static String Error_LicenseActivationRequested()
        {
            return String.Format("An 'Activation' email from [webmaster@brightfield.example] has been sent to the email address that you have provided.{0}{0}You simply click on the link provided in this email to activate your license.{0}{0}If you encounter any issues please contact the Brightfield support desk using support@brightfield.example", Environment.NewLine);

        }

        public static String Error_LicenseNotActive()
        {
            return String.Format("The license has been registered but not yet activated!{0}{0}Please follow the link provided to activate your software", Environment.NewLine);
        }

        public static String Error_LicenseNotLoaded()
        {
            return String.Format("No License file was loaded!{0}{0}Unable to validate license.", Environment.NewLine);
        }

        public static String Error_LicenseNotFoundOnServer()
        {
            return String.Format("No License information was found on our server for this product using the customer code you provided.{0}{0}Please check your customer code and re-enter.{0}Please contact the Brightfield support desk for further information, using support@brightfield.example", Environment.NewLine);
        }

        public static String Error_LicenseMaxComputerReachedException()
        {
            return String.Format("The maximum number of computers that can be licensed has been reached.{0}{0}Please contact the Brightfield support desk for further information, using support@brightfield.example", Environment.NewLine);
        }

        public static String Error_LicenseFileMissingOnThisComputer()
        {
            return String.Format("The License settings file is missing or is not available!{0}{0}Unable to load license details.", Environment.NewLine);
        }

        public static String Error_LicenseFileCorrupted()
        {
            return String.Format("The License settings file has been corrupted and will have to be deleted!{0}{0}It will be necessary for you to license your software again.", Environment.NewLine);
        }

        public static String Error_LicenseLocked(String customMessage)
        {
            StringBuilder sb = new StringBuilder();
            sb.AppendLine("Your license has been locked by the system administrator tool!");
            sb.AppendLine();
            if (!String.IsNullOrEmpty(customMessage))
            {
                sb.AppendLine(String.Format("Message from Brightfield:{0}{1}", Environment.NewLine, customMessage));
            }
            sb.AppendLine();
            sb.AppendLine("Please contact the Brightfield support desk when you see this message, support@brightfield.example");

            return sb.ToString();
        }

        public static String Error_LicenseLockedOnThisComputer()
        {
            return String.Format("The License for this computer has been locked by the system administrator.{0}{0}Please contact Brightfield support desk for further information, support@brightfield.example", Environment.NewLine);
        }

        public static String Error_TermsNotAgreed()
        {
            return String.Format("The application cannot start if the license terms and conditions are not agreed!", Environment.NewLine);
        }

        public static String Error_StandardBonusMessage(int daysToExpire, int bonusDays)
        {
            return String.Format("Your license is expired {1} day(s) ago!!!!{0}{0}You have {2} day(s) left for activation!", Environment.NewLine, Math.Abs(daysToExpire).ToString(), (daysToExpire + bonusDays).ToString());
        }

        public static String Error_StandardExpiringMessage(int daysToExpire)
        {
            return String.Format("Your license will expire in {0} day(s)!", Math.Abs(daysToExpire).ToString());
        }

        public static String Error_StandardExpiredMessage(int daysToExpire)
        {
            return String.Format("Your license is expired {0} day(s) ago!!!!", Math.Abs(daysToExpire).ToString());
        }

        public static String UINOTE_ContactObderix()
        {
            return String.Format("If you have purchased this product, Brightfield Software has provided you with a Customer Account Number, please enter it below.", Environment.NewLine);
        }

        public static String UINOTE_ActivationMessage()
        {
            return String.Format("When you request the license for the first time your product will be registered but not activated.{0}{0}An 'Activation' email from [webmaster@brightfield.example] will be sent to the email address that you provided to Brightfield Software Ltd at time of purchase.{0}{0}Follow the instructions on the email to complete your activation.{0}{0}For any issues contact the Brightfield support desk at support@brightfield.example", Environment.NewLine, Messages.Error_LicenseActivationRequested());
        }

        public static String UINOTE_NewLicenseInfoDownloade()
        {
            return String.Format("Your license information was successfully downloaded.{0}{0}Once you click OK it will be validated.", Environment.NewLine);
        }

        public static String Error_VersionCheckXMLReading(Exception ex)
        {
            return String.Format("An error occurred while reading product information received from the server!{0}{0}Error Details:{0}{1}", Environment.NewLine, ex.Message);
        }

        public static String Error_VersionCheckProductNotFound()
        {
            return String.Format("No information found for this product!", Environment.NewLine);
        }

        public static String Error_VersionCheckCompare(Exception ex)
        {
            return String.Format("Unable to compare versions!{0}{0}Error Details:{0}{1}", Environment.NewLine, ex.Message);
        }

        public static string Error_VersionCheckNoVersionOnServer()
        {
            return String.Format("Your application is not enabled to check for version comparison", Environment.NewLine);
        }

        public static String Error_VersionCheckServerVersionIsLower(String latestVersion, String yourVersion)
        {
            return String.Format("Your application version [{1}] is grater then the latest version on the server: [{2}]!{0}{0}Are you a BETA user???.", Environment.NewLine, yourVersion, latestVersion);
        }

        public static String Error_VersionNoUpgradeLink()
        {
            return String.Format("No upgrade package is available at this time!", Environment.NewLine);
        }

        public static String Message_VersionCheckLatestVersionRunning(String latestVersion)
        {
            return String.Format("Your application is up to date, version: {0}", latestVersion);
        }

        public static String Message_VersionCheckUnexpectedError(Exception ex)
        {
            return String.Format("An unexpected error occurred while checking product version.{0}{0}Error Message:{0}{1}", Environment.NewLine, ex.Message);
        }

        public static String UINOTE_ProductUpgrade()
        {
            return String.Format("Click Cancel if you want to keep using the version you have installed{0}{0}" +
                                "Click Ok if you want to download the upgrade package{0}{0}" +
                                "After the download you need to close the application and run the downloaded file{0}" +
                                "If your application uses a database it will be upgraded when you run the application the first time after applying the upgrade.{0}{0}" +
                                "If any problem please contact Brightfield support desk at: support@brightfield.example", Environment.NewLine);
        }
    }
}
