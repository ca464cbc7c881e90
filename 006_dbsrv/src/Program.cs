/*
 * Backs up and then compacts an Access database whose path is the first command-line argument,
 * replacing the original file with the compacted copy. Main runs the backup before the compaction,
 * so a copy exists before the original is deleted. Any exception stops the sequence and its
 * message is kept. In every case a program in the current directory is then launched with a
 * success flag and that message.
 */
using System;
using System.Linq;
using Microsoft.Office.Interop.Access.Dao;
using System.IO;

namespace dbsrv
{
    class Program
    {
        static void Main(string[] args)
        {
            var success = 0;
            string error = string.Empty;
            try
            {
                if (args.Count() == 0)
                {
                    throw new Exception("No database path has been passed! Program cannot proceed");
                }

                Console.WriteLine(string.Format("Compact and Repair database: {0}", args[0]));
                System.Threading.Thread.Sleep(2 * 1000);

                Console.WriteLine("backing up database...");
                BackUpDatabase(args[0]);

                Console.WriteLine("compacting and repairing database...");
                CompactAndRepair(args[0]);
                Console.WriteLine("compacting and repairing database successful");
                // success stays 0 unless the backup and the compaction both completed without
                // throwing.
                success = 1;
            }
            catch (Exception ex)
            {
                error = ex.Message;
                Console.WriteLine(ex.Message);
            }
            finally
            {
                try
                {

                    System.Threading.Thread.Sleep(2 * 1000);
                    var processPath = Path.Combine(System.Environment.CurrentDirectory, "BriteZa.exe");
                    // Newlines are encoded as #NL# so the error text stays on one line inside the
                    // argument string.
                    error = error.Replace(System.Environment.NewLine, "#NL#");
                    // BriteZa.exe is always started, on success or failure, and receives 1
                    // or 0 plus the error text.
                    System.Diagnostics.Process.Start(processPath, string.Format("compactAndRepair={0}|\"{1}\"", success, error));
                }
                catch (Exception ex)
                {
                    Console.WriteLine(ex.Message);
                }
            }
        }

        static void BackUpDatabase(string dbPath)
        {
            if (!File.Exists(dbPath))
            {
                throw new Exception(string.Format("File Not Found: {0}", dbPath));
            }

            // The second-resolution timestamp keeps backups distinct, e.g. data.accdb is copied to
            // data.accdb_yyyy.MM.dd_HH.mm.ss; a second run within the same second makes File.Copy
            // throw.
            var backupPath = string.Format("{0}_{1}",
                dbPath,
                DateTime.Now.ToString("yyyy.MM.dd_HH.mm.ss"));

            File.Copy(dbPath, backupPath);
        }

        static void CompactAndRepair(string dbPath)
        {
            if (!File.Exists(dbPath))
            {
                throw new Exception(string.Format("File Not Found: {0}", dbPath));
            }

            // The compacted output is written to temp.accdb in the same folder as the database.
            var tempPath = string.Format(@"{0}\{1}", 
                Path.GetDirectoryName(dbPath), 
                "temp.accdb");

            DBEngine dbEngine = new DBEngine();
            dbEngine.CompactDatabase(
                dbPath,
                tempPath,
                null,
                null,
                ";pwd=PASSWORD_PLACEHOLDER");
            
            // The original is deleted and replaced only when compaction actually produced the temp
            // file.
            if (File.Exists(tempPath))
            {
                File.Delete(dbPath);
                File.Move(tempPath, dbPath);
            }
        }       
    }
}
