using System;
using System.Diagnostics;
using System.IO;
using System.Reflection;
using System.Threading;
using Xunit;

namespace dbsrv.Tests
{
    public class ProgramTests
    {
        // Runs dbsrv's Main in a fresh folder holding a script named BriteZa.exe that writes the arguments it is started with.
        static string Run(string dir, params string[] args)
        {
            var briteZa = Path.Combine(dir, "BriteZa.exe");
            File.WriteAllText(briteZa, "#!/bin/sh\necho \"$@\" > args.txt\n");
            Process.Start("chmod", "+x " + briteZa).WaitForExit();
            var old = Environment.CurrentDirectory;
            Environment.CurrentDirectory = dir;
            try { Type.GetType("dbsrv.Program, dbsrv").GetMethod("Main", BindingFlags.Static | BindingFlags.NonPublic).Invoke(null, new object[] { args }); }
            finally { Environment.CurrentDirectory = old; }
            var result = Path.Combine(dir, "args.txt");
            for (int i = 0; i < 50 && !File.Exists(result); i++) Thread.Sleep(100);
            Thread.Sleep(100);
            return File.ReadAllText(result).Trim();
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
