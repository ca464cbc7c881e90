using System;
using System.IO;
using System.Text;

namespace DraleRen
{
    /// <summary>
    /// Collects log entries and appends them to the day's log file in the log folder.
    /// </summary>
    public static class Logging
    {
        private static StringBuilder _log = new StringBuilder();

        public static void InitilizeLog()
        {
            _log = new StringBuilder();
        }

        public static void AddToLog(string entry)
        {
            _log.AppendFormat("[{0:yyyy-MM-dd HH:mm:ss}]\n{1}\n\n", DateTime.Now, entry);
        }

        public static void WriteLogFile()
        {
            if (_log.Length == 0) return;
            File.AppendAllText(string.Format("{0}\\{1:yyyy.MM.dd}.log", Component.ApplicationFolderLogPath, DateTime.Now), _log.ToString());
            _log = new StringBuilder();
        }
    }
}
