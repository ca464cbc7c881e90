using System;
using System.IO;
using System.Net;

namespace PelreRex.Services
{
    /// <summary>
    /// Keeps licensing errors in the product's licence error log and, when asked, reports them to the licensing web
    /// service; a failure of either is ignored so that the error being handled stays the one shown.
    /// </summary>
    internal class ErrorService
    {
        public static void StoreErrorLog(Exception ex, String productCode, Boolean reportToServer)
        {
            String text = String.Format("{0:dd/MM/yyyy HH:mm:ss} [{1}] {2}{3}", DateTime.Now, productCode, ex, Environment.NewLine);
            try { File.AppendAllText(Config.GetLicenseErrorLogFileName(productCode), text); }
            catch (Exception) { }
            if (!reportToServer) { return; }
            try
            {
                URLHelper.ValidateInternetConnection();
                new WebClient().UploadString(URLHelper.BuildURL(URLHelper.LogClientErrorURL, URLParameterType.QueryString, "productCode=" + Uri.EscapeDataString(productCode ?? "")), text);
            }
            catch (Exception) { }
        }
    }
}
