using System;
using System.IO;
using System.Xml;
using System.Windows.Forms;

using SageL50Shell.Core;
using Obtaza.CodeBase;

using Obtaza.McConnect;
using Obtaza.McConnect.UI;
using Obtaza.McConnect.UI.Forms;
using MyMessageBox = Obtaza.Windows.Forms.MyMessageBox;
using ComponentManager = Obtaza.McConnect.ComponentManager;

using BriteZa.Properties;


namespace BriteZa
{
    class UpgradeScriptService
    {
        public static SageL50Shell.Core.UpgradeManager.UpgradeScripts SetUpgradeScripts()
        {
            SageL50Shell.Core.UpgradeManager.UpgradeScripts upgradeScripts = new SageL50Shell.Core.UpgradeManager.UpgradeScripts();

            SageL50Shell.Core.UpgradeManager.UpgradeScript script_v1001 = new SageL50Shell.Core.UpgradeManager.UpgradeScript("1.0.0.0", "1.0.0.1", Resources.McConnect_Upgrade_v1_0_0_0_to_v1_0_0_1_01);
            script_v1001.Scripts.Add(Resources.McConnect_Upgrade_v1_0_0_0_to_v1_0_0_1_02);
            script_v1001.Scripts.Add(Resources.McConnect_Upgrade_v1_0_0_0_to_v1_0_0_1_03);
            script_v1001.Scripts.Add(Resources.McConnect_Upgrade_v1_0_0_0_to_v1_0_0_1_04);
            script_v1001.Scripts.Add(Resources.McConnect_Upgrade_v1_0_0_0_to_v1_0_0_1_05);

            upgradeScripts.Add(script_v1001);

            // These steps each come from a single resource, which AddScriptFile may split into
            // several scripts.
            AddScriptFile(upgradeScripts, "1.0.0.1", "1.0.0.2", Resources.McConnect_Upgrade_v1_0_0_1_to_v1_0_0_2_01);
            AddScriptFile(upgradeScripts, "1.0.0.2", "1.0.0.3", Resources.McConnect_Upgrade_v1_0_0_2_to_v1_0_0_3_01);
            AddScriptFile(upgradeScripts, "1.0.0.3", "1.0.0.4", Resources.McConnect_Upgrade_v1_0_0_3_to_v1_0_0_4_01);
            AddScriptFile(upgradeScripts, "1.0.0.4", "1.0.0.5", Resources.McConnect_Upgrade_v1_0_0_4_to_v1_0_0_5_01);
            AddScriptFile(upgradeScripts, "1.0.0.5", "1.0.0.6", Resources.McConnect_Upgrade_v1_0_0_5_to_v1_0_0_6_01);
            AddScriptFile(upgradeScripts, "1.0.0.6", "1.0.0.7", Resources.McConnect_Upgrade_v1_0_0_6_to_v1_0_0_7_01);

            SageL50Shell.Core.UpgradeManager.UpgradeScript script_v1008 = new SageL50Shell.Core.UpgradeManager.UpgradeScript("1.0.0.7", "1.0.0.8", Resources.McConnect_Upgrade_v1_0_0_7_to_v1_0_0_8_01);
            script_v1008.Scripts.Add(Resources.McConnect_Upgrade_v1_0_0_7_to_v1_0_0_8_02);
            script_v1008.Scripts.Add(Resources.McConnect_Upgrade_v1_0_0_7_to_v1_0_0_8_03);
            script_v1008.Scripts.Add(Resources.McConnect_Upgrade_v1_0_0_7_to_v1_0_0_8_04);
            script_v1008.Scripts.Add(Resources.McConnect_Upgrade_v1_0_0_7_to_v1_0_0_8_05);
            script_v1008.Scripts.Add(Resources.McConnect_Upgrade_v1_0_0_7_to_v1_0_0_8_06);
            script_v1008.Scripts.Add(Resources.McConnect_Upgrade_v1_0_0_7_to_v1_0_0_8_07);
            
            upgradeScripts.Add(script_v1008);

            SageL50Shell.Core.UpgradeManager.UpgradeScript script_v1009 = new SageL50Shell.Core.UpgradeManager.UpgradeScript("1.0.0.8", "1.0.0.9", Resources.McConnect_Upgrade_v1_0_0_8_to_v1_0_0_9_01);
            script_v1009.Scripts.Add(Resources.McConnect_Upgrade_v1_0_0_8_to_v1_0_0_9_09);

            upgradeScripts.Add(script_v1009);

            SageL50Shell.Core.UpgradeManager.UpgradeScript script_v10010 = new SageL50Shell.Core.UpgradeManager.UpgradeScript("1.0.0.9", "1.0.0.10", Resources.McConnect_Upgrade_v1_0_0_9_to_v1_0_0_10_01);
            script_v10010.Scripts.Add(Resources.McConnect_Upgrade_v1_0_0_9_to_v1_0_0_10_02);
            script_v10010.Scripts.Add(Resources.McConnect_Upgrade_v1_0_0_9_to_v1_0_0_10_03);
            script_v10010.Scripts.Add(Resources.McConnect_Upgrade_v1_0_0_9_to_v1_0_0_10_04);
            script_v10010.Scripts.Add(Resources.McConnect_Upgrade_v1_0_0_9_to_v1_0_0_10_05);
            script_v10010.Scripts.Add(Resources.McConnect_Upgrade_v1_0_0_9_to_v1_0_0_10_06);
            script_v10010.Scripts.Add(Resources.McConnect_Upgrade_v1_0_0_9_to_v1_0_0_10_07);
            script_v10010.Scripts.Add(Resources.McConnect_Upgrade_v1_0_0_9_to_v1_0_0_10_08);
            script_v10010.Scripts.Add(Resources.McConnect_Upgrade_v1_0_0_9_to_v1_0_0_10_09);
            script_v10010.Scripts.Add(Resources.McConnect_Upgrade_v1_0_0_9_to_v1_0_0_10_10);
            script_v10010.Scripts.Add(Resources.McConnect_Upgrade_v1_0_0_9_to_v1_0_0_10_11);
            script_v10010.Scripts.Add(Resources.McConnect_Upgrade_v1_0_0_9_to_v1_0_0_10_12);
            script_v10010.Scripts.Add(Resources.McConnect_Upgrade_v1_0_0_9_to_v1_0_0_10_14);

            upgradeScripts.Add(script_v10010);

            // Resource names from here have no part suffix; each holds a whole step, with any
            // parts separated by file-break markers.
            AddScriptFile(upgradeScripts, "1.0.0.10", "1.0.0.11", Resources.McConnect_Upgrade_v1_0_0_10_to_v1_0_0_11);
            AddScriptFile(upgradeScripts, "1.0.0.11", "1.0.0.12", Resources.McConnect_Upgrade_v1_0_0_11_to_v1_0_0_12);
            AddScriptFile(upgradeScripts, "1.0.0.12", "1.0.0.13", Resources.McConnect_Upgrade_v1_0_0_12_to_v1_0_0_13);
            AddScriptFile(upgradeScripts, "1.0.0.13", "1.0.0.14", Resources.McConnect_Upgrade_v1_0_0_13_to_v1_0_0_14);
            AddScriptFile(upgradeScripts, "1.0.0.14", "1.0.0.15", Resources.McConnect_Upgrade_v1_0_0_14_to_v1_0_0_15);
            AddScriptFile(upgradeScripts, "1.0.0.15", "1.0.0.16", Resources.McConnect_Upgrade_v1_0_0_15_to_v1_0_0_16);
            AddScriptFile(upgradeScripts, "1.0.0.16", "1.0.0.17", Resources.McConnect_Upgrade_v1_0_0_16_to_v1_0_0_17);
            AddScriptFile(upgradeScripts, "1.0.0.17", "1.0.0.18", Resources.McConnect_Upgrade_v1_0_0_17_to_v1_0_0_18);
            AddScriptFile(upgradeScripts, "1.0.0.18", "1.0.0.19", Resources.McConnect_Upgrade_v1_0_0_18_to_v1_0_0_19);
            AddScriptFile(upgradeScripts, "1.0.0.19", "1.0.0.20", Resources.McConnect_Upgrade_v1_0_0_19_to_v1_0_0_20);
            AddScriptFile(upgradeScripts, "1.0.0.20", "1.0.0.21", Resources.McConnect_Upgrade_v1_0_0_20_to_v1_0_0_21);
            AddScriptFile(upgradeScripts, "1.0.0.21", "1.0.0.22", Resources.McConnect_Upgrade_v1_0_0_21_to_v1_0_0_22);
            AddScriptFile(upgradeScripts, "1.0.0.22", "1.0.0.23", Resources.McConnect_Upgrade_v1_0_0_22_to_v1_0_0_23);
            AddScriptFile(upgradeScripts, "1.0.0.23", "1.0.0.24", Resources.McConnect_Upgrade_v1_0_0_23_to_v1_0_0_24);
            AddScriptFile(upgradeScripts, "1.0.0.24", "1.0.0.25", Resources.McConnect_Upgrade_v1_0_0_24_to_v1_0_0_25);
            AddScriptFile(upgradeScripts, "1.0.0.25", "1.0.0.26", Resources.McConnect_Upgrade_v1_0_0_25_to_v1_0_0_26);
            AddScriptFile(upgradeScripts, "1.0.0.26", "1.0.0.27", Resources.McConnect_Upgrade_v1_0_0_26_to_v1_0_0_27);
            AddScriptFile(upgradeScripts, "1.0.0.27", "1.0.0.28", Resources.McConnect_Upgrade_v1_0_0_27_to_v1_0_0_28);
            AddScriptFile(upgradeScripts, "1.0.0.28", "1.0.0.29", Resources.McConnect_Upgrade_v1_0_0_28_to_v1_0_0_29);
            AddScriptFile(upgradeScripts, "1.0.0.29", "1.0.0.30", Resources.McConnect_Upgrade_v1_0_0_29_to_v1_0_0_30);
            AddScriptFile(upgradeScripts, "1.0.0.30", "1.0.0.31", Resources.McConnect_Upgrade_v1_0_0_30_to_v1_0_0_31);
            AddScriptFile(upgradeScripts, "1.0.0.31", "1.0.0.32", Resources.McConnect_Upgrade_v1_0_0_31_to_v1_0_0_32);
            AddScriptFile(upgradeScripts, "1.0.0.32", "1.0.0.33", Resources.McConnect_Upgrade_v1_0_0_32_to_v1_0_0_33);
            AddScriptFile(upgradeScripts, "1.0.0.33", "1.0.0.34", Resources.McConnect_Upgrade_v1_0_0_33_to_v1_0_0_34);
            AddScriptFile(upgradeScripts, "1.0.0.34", "1.0.0.35", Resources.McConnect_Upgrade_v1_0_0_34_to_v1_0_0_35);
            AddScriptFile(upgradeScripts, "1.0.0.35", "1.0.0.36", Resources.McConnect_Upgrade_v1_0_0_35_to_v1_0_0_36);
            AddScriptFile(upgradeScripts, "1.0.0.36", "1.0.0.37", Resources.McConnect_Upgrade_v1_0_0_36_to_v1_0_0_37);
            AddScriptFile(upgradeScripts, "1.0.0.37", "1.0.0.38", Resources.McConnect_Upgrade_v1_0_0_37_to_v1_0_0_38);
            AddScriptFile(upgradeScripts, "1.0.0.38", "1.0.0.39", Resources.McConnect_Upgrade_v1_0_0_38_to_v1_0_0_39);
            AddScriptFile(upgradeScripts, "1.0.0.39", "1.0.0.40", Resources.McConnect_Upgrade_v1_0_0_39_to_v1_0_0_40);
            AddScriptFile(upgradeScripts, "1.0.0.40", "1.0.0.41", Resources.McConnect_Upgrade_v1_0_0_40_to_v1_0_0_41);
            AddScriptFile(upgradeScripts, "1.0.0.41", "1.0.0.42", Resources.McConnect_Upgrade_v1_0_0_41_to_v1_0_0_42);
            AddScriptFile(upgradeScripts, "1.0.0.42", "1.0.0.43", Resources.McConnect_Upgrade_v1_0_0_42_to_v1_0_0_43);
            AddScriptFile(upgradeScripts, "1.0.0.43", "1.0.0.44", Resources.McConnect_Upgrade_v1_0_0_43_to_v1_0_0_44);
            AddScriptFile(upgradeScripts, "1.0.0.44", "1.0.0.45", Resources.McConnect_Upgrade_v1_0_0_44_to_v1_0_0_45);
            AddScriptFile(upgradeScripts, "1.0.0.45", "1.0.0.46", Resources.McConnect_Upgrade_v1_0_0_45_to_v1_0_0_46);
            AddScriptFile(upgradeScripts, "1.0.0.46", "1.0.0.47", Resources.McConnect_Upgrade_v1_0_0_46_to_v1_0_0_47);
            AddScriptFile(upgradeScripts, "1.0.0.47", "1.0.0.48", Resources.McConnect_Upgrade_v1_0_0_47_to_v1_0_0_48);

            return upgradeScripts;
        }

        private static void AddScriptFile(SageL50Shell.Core.UpgradeManager.UpgradeScripts upgradeScripts, string vFrom, string vTo, string sql)
        {
            SageL50Shell.Core.UpgradeManager.UpgradeScript script = null;

            foreach (string scriptPart in SplitMultiScripts(sql))
            {
                if (script == null)
                {
                    script = new SageL50Shell.Core.UpgradeManager.UpgradeScript(vFrom, vTo, scriptPart.Trim());
                }
                else
                {
                    script.Scripts.Add(scriptPart.Trim());
                }
            }

            upgradeScripts.Add(script);
        }

        private static string[] SplitMultiScripts(string sql)
        {
            return sql.Replace("/*FILE_BREAK*/", "|").Split('|');
        }

        /// <summary>
        /// Returns true only when the user accepts the download and DownaloadNewSetup returns
        /// without throwing; every other path returns false. A true abortError suppresses the
        /// up-to-date, higher-version and error messages, but the new-version dialog is still
        /// shown.
        /// </summary>
        public static bool CheckLatestVersion(bool abortError)
        {
            try
            {
                XmlDocument xmlDoc = DownaloadAppInfo();

                // Only the first LatestVersion element is read; if it is missing, the InnerText
                // access throws and the catch reports it.
                string appLatestVersion = xmlDoc.GetElementsByTagName("LatestVersion")[0].InnerText;
                int comparison = CompareVersions(Application.ProductVersion, appLatestVersion);

                if (comparison == 0)
                {
                    if (!abortError) { MyMessageBox.Show(string.Format("You are running the latest version [{0}] ;)", appLatestVersion)); }
                    return false;
                }
                else if (comparison < 0)
                {
                    if (!abortError) { AdvancedErrorMessageForm.HandleHerror("The Version you are running is higher than the last release available! Are you a BETA user?"); }
                    return false;
                }
                else
                {
                    // {0} is a line break and {1} is the latest version.
                    string downloadMessage = "A new version [{1}] of the application is available for download.{0}{0}If you want to download and install it now, click yes.{0}The application will download the latest set-up package, when finished the application will close and the set-up wizard will automatically start.{0}{0}When the set-up is complete run the application again, its database will be automatically upgraded.";
                    downloadMessage = string.Format(downloadMessage, Environment.NewLine, appLatestVersion);

                    // The URL is looked up before the dialog, so a missing entry for this Sage
                    // version reaches the catch without asking the user.
                    string url = GetDownaloadLinkForSageVersion(xmlDoc);

                    MessageForm messageForm = new MessageForm();
                    messageForm.InitializeForm("New Version Available", downloadMessage, true);

                    if (messageForm.ShowDialog() == DialogResult.OK)
                    {
                        // Clearing abortError here makes a download failure show its message in
                        // the catch even when messages were suppressed.
                        abortError = false;
                        DownaloadNewSetup(url, appLatestVersion);
                        return true;
                    }
                }
            }
            catch (Exception exp)
            {
                ComponentManager.HandleErrorOfLastResort("UpgradeScriptService.CheckLatestVersion", exp);

                if (!abortError)
                {
                    AdvancedErrorMessageForm.HandleHerror(string.Format("Latest Application Info could not be retrieved, please try again later!{0}{0}{1}", Environment.NewLine, exp.Message));
                }
            }
            return false;
        }

        private static string GetDownaloadLinkForSageVersion(XmlDocument xmlDoc)
        {
            string sageVersion = GetThisSageVersion();

            foreach (XmlElement nodeItem in xmlDoc.GetElementsByTagName("LatestVersionURL"))
            {
                if (nodeItem.GetAttribute("SageVersion") == sageVersion)
                {
                    return nodeItem.InnerText;
                }
            }

            throw new Exception(string.Format("The latest MSI file for your Sage Version {0} is not available!", sageVersion));
        }

        private static XmlDocument DownaloadAppInfo()
        {
            string xmlStr = WebClientHelper.DownaloadString("http://updates.example/support/briteza/BriteZa.xml");

            //sometimes the first 3 chars will be displayed in the XML variable as "ï»¿", so let's remove them
            xmlStr = xmlStr.Replace("ï»¿", "");

            XmlDocument xml = new XmlDocument();
            // LoadXml throws on malformed text, and CheckLatestVersion's catch reports it.
            xml.LoadXml(xmlStr);

            return xml;
        }

        private static int CompareVersions(string thisVersion, string latestVersion)
        {
            Version thisVer = new Version(thisVersion);
            Version latestVer = new Version(latestVersion);

            return latestVer.CompareTo(thisVer);
        }

        /// <summary>
        /// Any failure reading SageLine50VersionYear is rethrown with a message naming the problem
        /// and keeping the inner message.
        /// </summary>
        private static string GetThisSageVersion()
        {
            try
            {
                return Component.SageLine50VersionYear.ToString();
            }
            catch (Exception exp)
            {
                throw new Exception(string.Format("Unable to retrieve Sage Line 50 Version on this PC!{0}{0}{1}", Environment.NewLine, exp.Message));
            }
        }

        /// <summary>
        /// Sets up a progress form and wait cursor, downloads the setup from url to a free temp
        /// file name and hands that file to MyApplication.StartExternalAppForFile. Any failure is
        /// rethrown with a download message. The finally block restores the cursor and closes the
        /// form whichever way the method ends.
        /// </summary>
        private static void DownaloadNewSetup(string url, string latestVersion)
        {
            // Created before the try so that messageForm is never null when the finally block
            // closes it.
            MessageForm messageForm = new MessageForm();

            try
            {
                string message = "The Set-up file for BriteZa Version {1} is being downloaded, this process may take up to few minutes, please wait...{0}{0}At the end of the download the application will close and the set-up wizard will start.";
                message = string.Format(message, Environment.NewLine, latestVersion);

                messageForm = new MessageForm();
                messageForm.InitializeForm(string.Format("Downloading Set-up for BriteZa Version {0}", latestVersion), message);

                Cursor.Current = Cursors.WaitCursor;

                string fileName = GetUniqueFileName("BriteZaSetup");
                WebClientHelper.DownaloadFile(url, fileName);

                MyApplication.StartExternalAppForFile(fileName);
            }
            catch (Exception exp)
            {
                throw new Exception(string.Format("Error occurred while downloading set-up file!{0}{0}{1}", Environment.NewLine, exp.Message));
            }
            finally
            {
                Cursor.Current = Cursors.Default;

                try
                {
                    // Errors while closing are swallowed, so they cannot replace the exception
                    // thrown from the catch.
                    messageForm.Close();
                }
                catch (Exception) { }
            }
        }

        /// <summary>
        /// Returns BriteZaSetup.exe in the application temp folder or, when that file exists, the
        /// first free name of the form "BriteZaSetup (2).exe", "BriteZaSetup (3).exe" and so on.
        /// The search stops at (9998), and the last name tried is returned.
        /// </summary>
        private static string GetUniqueFileName(string baseFileName)
        {
            string fileName = string.Format(@"{0}\{1}.exe", ComponentManager.ApplicationFolderPathTemp, baseFileName);

            if (File.Exists(fileName))
            {
                for (int i = 2; i < 9999; i++)
                {
                    fileName = string.Format(@"{0}\{1} ({2}).exe", ComponentManager.ApplicationFolderPathTemp, baseFileName, i.ToString());

                    if (!File.Exists(fileName))
                    {
                        break;
                    }
                }
            }

            return fileName;
        }
    }
}
