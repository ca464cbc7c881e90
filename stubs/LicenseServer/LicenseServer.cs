// Stand-in for the licensing web service that PelreRex calls (its base URL comes from Config.BaseURLOverwrite).
// Listens on http://127.0.0.1:<port>/ and answers as PelreRex reads it (XML, Base64 of the UTF-16 text):
// GetProductInfo.aspx for the products named on the command line; ReportClientError.aspx posts are written to the
// output; every other page (Validate.aspx, RequestTrial.aspx) refuses the licence with error 1 (not found).
// Start: LicenseServer.exe <port> [<productCode> <latestVersion> <upgradePageLink>]...
using System;
using System.IO;
using System.Net;
using System.Security;
using System.Text;

namespace LicenseServer
{
    class Program
    {
        static void Main(string[] args)
        {
            HttpListener listener = new HttpListener();
            listener.Prefixes.Add(string.Format("http://127.0.0.1:{0}/", args[0]));
            listener.Start();
            Console.WriteLine("Licence server stand-in on http://127.0.0.1:{0}/", args[0]);
            while (true)
            {
                HttpListenerContext context = listener.GetContext();
                string page = context.Request.Url.AbsolutePath.Trim('/').ToLowerInvariant(), answer;
                Console.WriteLine("{0} {1}", context.Request.HttpMethod, context.Request.Url.PathAndQuery);
                if (page == "getproductinfo.aspx")
                    answer = ProductInfo(args, context.Request.QueryString["productCode"]);
                else if (page == "reportclienterror.aspx")
                {
                    Console.WriteLine(new StreamReader(context.Request.InputStream).ReadToEnd());
                    answer = "<ok/>";
                }
                else
                    answer = Error(1, "No licence was found for this customer and product.");
                byte[] bytes = Encoding.ASCII.GetBytes(Convert.ToBase64String(Encoding.Unicode.GetBytes(answer)));
                context.Response.OutputStream.Write(bytes, 0, bytes.Length);
                context.Response.Close();
            }
        }

        static string Error(int code, string message)
        {
            return string.Format("<serverError><errorCode>{0}</errorCode><errorMessage>{1}</errorMessage></serverError>", code, message);
        }

        static string ProductInfo(string[] args, string productCode)
        {
            for (int i = 1; i + 2 < args.Length; i += 3)
                if (string.Equals(args[i], productCode, StringComparison.OrdinalIgnoreCase))
                    return string.Format("<ProductInfo><productCode>{0}</productCode><productName>{0}</productName><productDescription /><latestVersion>{1}</latestVersion>" +
                        "<isActive>1</isActive><allowDayTrials>0</allowDayTrials><setupPageLink /><upgradePageLink>{2}</upgradePageLink><homePageLink /><helpFileLink />" +
                        "<licenseAgreementPageLink /><termsAndConditionsPageLink /><privacyPolicyPageLink /></ProductInfo>", SecurityElement.Escape(args[i]), SecurityElement.Escape(args[i + 1]), SecurityElement.Escape(args[i + 2]));
            return Error(1, "Product not found.");
        }
    }
}
