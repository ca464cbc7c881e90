using System;
using System.Runtime.InteropServices;
using System.Net;
using System.Diagnostics;
using PelreRex.Exceptions;
using PelreRex.Services;
using System.Security.Cryptography;

namespace PelreRex
{
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    internal class URLHelper
    {
        [DllImport("wininet.dll", CharSet = CharSet.Auto)]
        private static extern bool InternetGetConnectedState(ref InternetConnectionState_e lpdwFlags, int dwReserved);

        [Flags]
        private enum InternetConnectionState_e : int
        {
            INTERNET_CONNECTION_MODEM = 0x1,
            INTERNET_CONNECTION_LAN = 0x2,
            INTERNET_CONNECTION_PROXY = 0x4,
            INTERNET_RAS_INSTALLED = 0x10,
            INTERNET_CONNECTION_OFFLINE = 0x20,
            INTERNET_CONNECTION_CONFIGURED = 0x40,
        }

        private static bool IsConnected()
        {
            InternetConnectionState_e flags = 0;

            return InternetGetConnectedState(ref flags, 0);
        }

        /// <summary>
        /// Backup site
        /// </summary>
        internal static String BaseURLFallBack
        {
            get { return String.Format("http://license-backup.brightfield.example{0}/", Settings.Port); }
        }

        /// <summary>
        /// Primary Site
        /// </summary>
        internal static String BaseURL
        {
            get 
            {
                if (String.IsNullOrEmpty(Config.BaseURLOverwrite))
                {
                    return String.Format("http://www.brightfield.example{0}/", Settings.Port);
                }
                else
                {
                    return Config.BaseURLOverwrite;
                }
            }
        }

        internal static String ValidateLicenseURL
        {
            get { return String.Format("{0}/Validate.aspx", BaseURL); }
        }

        internal static String RequestTrialLicenseURL
        {
            get { return String.Format("{0}/RequestTrial.aspx", BaseURL); }
        }

        internal static String ValidateVersionURL
        {
            get { return String.Format("{0}/GetProductInfo.aspx", BaseURL); }
        }

        internal static String DefaultLicenseAgreementURL
        {
            get { return string.Format("{0}helps/licenseAgreement.html", BaseURL); }
        }

        internal static String DefaultTermsAndConditonsURL
        {
            get { return string.Format("{0}helps/termsAndConditions.html", BaseURL); }
        }

        internal static String DefaultPrivacyPolicyURL
        {
            get { return string.Format("{0}helps/privacypolicy.html", BaseURL); }
        }

        internal static string LogClientErrorURL
        {
            get { return String.Format("{0}/ReportClientError.aspx", BaseURL); }
        }

        #region internal methods        
        internal static void ValidateInternetConnection()
        {
            if (!IsConnected())
            {
                throw new NoInternetConnectionException();
            }
        }

        internal static string DownloadServiceResponse(string uri)
        {
            ValidateInternetConnection();

            WebClient webClient = new WebClient();

            return webClient.DownloadString(uri);
        }

        internal static void OpenLink(String url)
        {
            ValidateInternetConnection();

            Process.Start(url);
        }

        internal static string BuildOnLineHelpURLStandard(string productCode, string productVersion, string ashCode)
        {
            String urlCode = String.Format("{0}helps/{1}/{2}/index.html", URLHelper.BaseURL, productCode, productVersion);

            return String.Format("{0}{1}", urlCode, BuildURLParameterString(URLParameterType.AshCode, ashCode));
        }

        internal static String BuildURL(String url, URLParameterType paramType, String paramValue)
        {
            return String.Format("{0}{1}", url, BuildURLParameterString(paramType, paramValue));
        }

        internal static String BuildURLParameterString(URLParameterType paramType, String paramValue)
        {
            if (String.IsNullOrEmpty(paramValue)) { return String.Empty; }
            if (paramType == URLParameterType.QueryString)
            {
                if (paramValue.StartsWith("?")) { return paramValue; }
                return String.Format("?{0}", paramValue);
            }
            else
            {
                if (paramValue.StartsWith("#")) { return paramValue; }
                return String.Format("#{0}", paramValue);
            }
        }
        #endregion
    }
}
