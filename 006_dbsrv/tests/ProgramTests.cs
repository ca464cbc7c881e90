using System;
using System.IO;
using System.Reflection;
using System.Threading;
using Xunit;

namespace dbsrv.Tests
{
    public class ProgramTests
    {
        // Copied as BriteZa.exe: writes the folder it runs from and the arguments it is started with.
        static void Main(string[] args)
        {
            File.WriteAllText("folder.txt", AppDomain.CurrentDomain.BaseDirectory);
            File.WriteAllText("args.txt", string.Join(" ", args));
        }

        // Runs dbsrv's Main in a fresh folder holding this program named BriteZa.exe.
        static string Run(string dir, params string[] args)
        {
            File.Copy(typeof(ProgramTests).Assembly.Location, Path.Combine(dir, "BriteZa.exe"));
            var old = Environment.CurrentDirectory;
            Environment.CurrentDirectory = dir;
            try { Type.GetType("dbsrv.Program, dbsrv").GetMethod("Main", BindingFlags.Static | BindingFlags.NonPublic).Invoke(null, new object[] { args }); }
            finally { Environment.CurrentDirectory = old; }
            var argsFile = Path.Combine(dir, "args.txt");
            for (int i = 0; i < 50 && !File.Exists(argsFile); i++) Thread.Sleep(100);
            Thread.Sleep(100);
            return File.ReadAllText(argsFile).Trim();
        }

        static string NewDir()
        {
            var dir = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(dir);
            return dir;
        }

        [Fact]
        public void CompactsBacksUpAndStartsBriteZa()
        {
            var dir = NewDir();
            var db = Path.Combine(dir, "data.accdb");
            File.WriteAllText(db, "access data");
            Assert.Equal("compactAndRepair=1|", Run(dir, db));
            Assert.Equal("access data", File.ReadAllText(db));
            Assert.Single(Directory.GetFiles(dir, "data.accdb_????.??.??_??.??.??"));
            Assert.False(File.Exists(dir + "\\temp.accdb"));
            Assert.Equal(dir, File.ReadAllText(Path.Combine(dir, "folder.txt")).TrimEnd('/'));
        }

        [Fact]
        public void MissingFileStartsBriteZaWithTheError()
        {
            var dir = NewDir();
            var db = Path.Combine(dir, "none.accdb");
            Assert.Equal("compactAndRepair=0|File Not Found: " + db, Run(dir, db));
        }

        [Fact]
        public void NoArgumentStartsBriteZaWithTheError()
        {
            Assert.Equal("compactAndRepair=0|No database path has been passed! Program cannot proceed", Run(NewDir()));
        }
    }
}
