using System;
using System.IO;
using System.Runtime.InteropServices;
using Microsoft.Win32;
using Xunit;

namespace SqlExpressSP2Chk.Tests
{
    public class ProgramTests : IDisposable
    {
        const string Server = @"SOFTWARE\Microsoft\Microsoft SQL Server";
        static readonly string RegistryDir = Path.Combine(Path.GetTempPath(), "SqlExpressSP2Chk.Tests." + Guid.NewGuid().ToString("N"));

        // Mono reads MONO_REGISTRY_PATH once, on the first registry access of the process, and keeps
        // LocalMachine in <dir>/LocalMachine.
        static ProgramTests()
        {
            Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", RegistryDir);
        }

        public void Dispose()
        {
            Directory.Delete(RegistryDir, true);
        }

        [DllImport("libc")]
        static extern int symlink(string target, string linkpath);

        [Fact]
        public void MainReturnsTheServicePackOfTheSeededSqlExpress()
        {
            Assert.Equal(0, Program.Main());   // an empty registry: not even SOFTWARE\Microsoft
            Registry.LocalMachine.CreateSubKey(Server).Close();
            Assert.Equal(0, Program.Main());

            Seed("9.00.5000.00");
            Assert.Equal(0, Program.Main());

            Seed("9.00.2047.00");
            Assert.Equal(2, Program.Main());
        }

        static void Seed(string build)
        {
            using (RegistryKey key = Registry.LocalMachine.CreateSubKey(Server + @"\SQLEXPRESS\MSSQLServer\CurrentVersion"))
                key.SetValue("CurrentVersion", build);
            // Mono keeps key folders in lower case and lists them so; a link under the name as
            // Windows spells it lets the program's exact-case subkey checks find each level.
            string dir = Path.Combine(RegistryDir, "LocalMachine", "software", "microsoft");
            foreach (string name in new[] { "Microsoft SQL Server", "SQLEXPRESS", "MSSQLServer", "CurrentVersion" })
            {
                if (!Directory.Exists(Path.Combine(dir, name)))
                    symlink(name.ToLowerInvariant(), Path.Combine(dir, name));
                dir = Path.Combine(dir, name.ToLowerInvariant());
            }
        }
    }
}
