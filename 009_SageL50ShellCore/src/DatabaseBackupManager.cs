/*
 * Backs up the application database in three steps. It copies the database under a chosen or
 * timestamped name into a target folder, then packs that copy into a zip file with the same base
 * name. Finally it deletes the loose copy, whether or not zipping succeeded.
 */
using System;
using System.Linq;
using System.IO;
using Obtaza.CodeBase;
using Ionic.Zip;

namespace SageL50Shell.Core
{
    class DatabaseBackupManager
    {
        public static string GetDefaultBackUpName()
        {
            return string.Format("{0}_{1}", DateTime.Now.ToString("yyyy.MM.dd_HH.mm"), Path.GetFileName(Component.DatabasePath));
        }


        public static void BackupDatabase(string targetFilePath, string targetFileName)
        {
            if (string.IsNullOrEmpty(targetFileName))
                targetFileName = GetDefaultBackUpName();
            
            if (!Directory.Exists(targetFilePath))
                throw new Exception(string.Format("Back-Up Location specified:{0}{1}{0}{0}Does not exist!", Environment.NewLine, targetFilePath));
            // The zip takes the backup name without its extension, so backup.mdb gives
            // <folder>\backup.zip. An existing zip is refused rather than overwritten.
            string zipBackUpFile = string.Format(@"{0}\{1}.zip", targetFilePath, Path.GetFileNameWithoutExtension(targetFileName));
            if (File.Exists(zipBackUpFile))
                throw new Exception(string.Format("Back up file: {0}{1}{0}{0}Already exists at the location specified! Change the file back-up name and click ok again.", Environment.NewLine, Path.GetFileName(zipBackUpFile)));

            string targetFileFullPath = MyFile.Join(targetFilePath, targetFileName);
            bool copied = false;
            try
            {
                File.Copy(Component.DatabasePath, targetFileFullPath);
                copied = true;

                //Zip File
                ZipFile zip = new ZipFile();
                zip.AddEntry(targetFileName, File.ReadAllBytes(targetFileFullPath));
                zip.Save(zipBackUpFile);
                //**************
            }
            catch (Exception)
            {
                throw;
            }
            finally
            {
                // The flag limits deletion to a copy made by this call. When File.Copy fails
                // because a file of that name already exists, that file is left in place.
                if (copied && File.Exists(targetFileFullPath))
                    File.Delete(targetFileFullPath);
            }
            
        }
    }
}
