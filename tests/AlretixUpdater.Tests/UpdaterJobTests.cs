using System;
using System.CodeDom.Compiler;
using System.Diagnostics;
using System.IO;
using System.IO.Compression;
using System.Threading;
using Microsoft.CSharp;
using Xunit;

namespace AlretixUpdater.Tests
{
    /// <summary>
    /// AlretixUpdater runs as its own process, started as FrmCheckUpdate starts it (four arguments,
    /// the program's folder as working folder), against the servers stand-in. Its windows are seen
    /// through xdotool: Mono names each control's X window after its text.
    /// </summary>
    public class UpdaterJobTests
    {
        private static readonly string Root = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", ".."));
        private static readonly string Updater = Path.Combine(Root, "out", "AlretixUpdater.exe");
        private const string ServedZip = "/srv/alretix-updates/latest.zip";
        private const string ZipUrl = "http://www.softhouse.example/latest.zip";

        [Fact]
        public void UpdateIsDownloadedCopiedUnderTheTargetFolderLoggedAndTheNewProgramStarted()
        {
            Run("bash", Path.Combine(Root, "stubs", "servers", "start.sh"));
            string work = NewFolder("job");
            string target = Path.Combine(work, "C:\\Alretix");
            // Mono starts C:\Alretix\BrabeLor.exe by looking for /Alretix/BrabeLor.exe, as the start command links it.
            Run("ln", "-sfn \"" + target + "\" /Alretix");
            MakeUpdateZip(work);
            string store = "ספריית בדיקה " + Guid.NewGuid().ToString("N").Substring(0, 6);

            try
            {
                using (var updater = StartUpdater(work, ZipUrl + " 1.0.0 1.1.0 \"" + store + "\""))
                {
                    WaitForWindow("AlretixUpdater");
                    Run("xdotool", "search --name ^OK$ mousemove --window %1 5 5 click 1");
                    Assert.True(updater.WaitForExit(30000), "the updater did not end after the install");
                }

                Assert.Equal("new program", File.ReadAllText(Path.Combine(target, "BrabeLor.exe.txt")));
                Assert.Equal("תיקייה", File.ReadAllText(Path.Combine(target, "lang", "he.txt")));
                Assert.False(File.Exists(Path.Combine(target, "AlretixUpdater.exe")), "the updater must not copy itself");
                Assert.Equal("1.0.0\t1.1.0\tהצליח", Sql("SELECT old_version, new_version, status FROM update_db.tbl_update_log WHERE store_name = '" + store + "'"));
                WaitFor(() => File.Exists(Path.Combine(target, "started.txt")), "the new BrabeLor.exe was not started");
            }
            finally
            {
                // The stand-in keeps no rows or zip of the test's own.
                Sql("DELETE FROM update_db.tbl_update_log WHERE store_name = '" + store + "'");
                File.Delete(ServedZip);
            }
        }

        [Fact]
        public void WithoutItsArgumentsTheUpdaterSaysWhatIsMissing()
        {
            string work = NewFolder("arguments");
            using (var updater = StartUpdater(work, ""))
            {
                WaitForWindow("לא התקבלה כתובת להורדת העדכון");
                updater.Kill();
            }
            using (var updater = StartUpdater(work, ZipUrl + " 1.0.0 1.1.0"))
            {
                WaitForWindow("לא התקבלו כל הפרמטרים לעדכון");
                updater.Kill();
            }
        }

        /// <summary>
        /// The zip a release would hold: BrabeLor.exe at its root (here a small program that leaves
        /// started.txt beside itself, so the restart can be seen), a file in a subfolder, and an
        /// AlretixUpdater.exe that the updater skips.
        /// </summary>
        private static void MakeUpdateZip(string work)
        {
            string content = Path.Combine(work, "..", Path.GetFileName(work) + "-zip");
            if (Directory.Exists(content)) Directory.Delete(content, true);
            Directory.CreateDirectory(Path.Combine(content, "lang"));
            var options = new CompilerParameters { GenerateExecutable = true, OutputAssembly = Path.Combine(content, "BrabeLor.exe") };
            var result = new CSharpCodeProvider().CompileAssemblyFromSource(options,
                "class P { static void Main() { System.IO.File.WriteAllText(System.IO.Path.Combine(System.AppDomain.CurrentDomain.BaseDirectory, \"started.txt\"), \"1\"); } }");
            Assert.Empty(result.Errors);
            File.WriteAllText(Path.Combine(content, "BrabeLor.exe.txt"), "new program");
            File.WriteAllText(Path.Combine(content, "lang", "he.txt"), "תיקייה");
            File.WriteAllText(Path.Combine(content, "AlretixUpdater.exe"), "old updater");
            File.Delete(ServedZip);
            ZipFile.CreateFromDirectory(content, ServedZip);
        }

        private static string NewFolder(string name)
        {
            string folder = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "runs", name);
            if (Directory.Exists(folder)) Directory.Delete(folder, true);
            Directory.CreateDirectory(folder);
            return folder;
        }

        private static Process StartUpdater(string workingFolder, string arguments)
        {
            return Process.Start(new ProcessStartInfo("mono", "\"" + Updater + "\" " + arguments)
            {
                UseShellExecute = false,
                WorkingDirectory = workingFolder
            });
        }

        /// <summary>xdotool's own name search misses Hebrew, so every window's name is read and compared.</summary>
        private static void WaitForWindow(string name)
        {
            WaitFor(() => Array.IndexOf(Run("xdotool", "search --name . getwindowname %@", false).Split('\n'), name) >= 0, "no window named " + name);
        }

        private static void WaitFor(Func<bool> condition, string failure)
        {
            for (int i = 0; i < 120 && !condition(); i++) Thread.Sleep(500);
            Assert.True(condition(), failure);
        }

        /// <summary>As root through the socket: the test's rows and reads need more than the program's accounts may.</summary>
        private static string Sql(string statement)
        {
            return Run("mysql", "-N -B -e \"" + statement + "\"");
        }

        private static string Run(string file, string arguments, bool mustSucceed = true)
        {
            var info = new ProcessStartInfo(file, arguments) { UseShellExecute = false, RedirectStandardOutput = true, RedirectStandardError = true, StandardOutputEncoding = System.Text.Encoding.UTF8 };
            using (var process = Process.Start(info))
            {
                string output = process.StandardOutput.ReadToEnd();
                process.StandardError.ReadToEnd();
                process.WaitForExit();
                if (mustSucceed) Assert.True(process.ExitCode == 0, file + " " + arguments + " failed");
                return output.Trim();
            }
        }
    }
}
