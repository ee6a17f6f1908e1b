/*
 * Runs CustomInstaller through the hook order installutil uses. It works against Mono's registry,
 * moved to a temporary folder, and against per-test temporary folders. The constructor builds the
 * source files, the ActiveSync folder and the registry values, then sets the installer's private
 * TEMP_PATH by reflection. Tests install, install again, uninstall, or break the setup to check
 * failures. A shared state Hashtable carries DidRegisterCEAppMgr between runs. Dispose puts back
 * the error report at the file system root and deletes the test folder.
 */
using System;
using System.Collections;
using System.Configuration.Install;
using System.IO;
using System.Reflection;
using System.Threading;
using Microsoft.Win32;
using Xunit;

namespace InstallerDLL.Tests
{
    /// <summary>
    /// Drives CustomInstaller as installutil does, against a registry (Mono's, moved to a folder of
    /// the test run's own) and folders that each test makes. The source folder, which the installer
    /// takes from the System folder, is pointed at the test's own.
    /// </summary>
    public class CustomInstallerTests : IDisposable
    {
        /// <summary>
        /// The constructor gives this key an InstalledDir value, and the ActiveSync-missing test
        /// deletes the whole key.
        /// </summary>
        const string ActiveSyncKey = @"SOFTWARE\Microsoft\Windows CE Services";
        // Under Mono the System folder is "", so the report goes to the root of the file system.
        const string ErrorReport = @"\Flash-Cards OnBeforeInstall ERROR.txt";

        static CustomInstallerTests()
        {
            // A static constructor runs once, before any instance field initializer, so every test
            // in the class shares one registry folder.
            Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName);
        }

        readonly string folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName;
        readonly string source, appDir, managerLog;
        /// <summary>
        /// Holds the report's earlier bytes so that assertions look only at text this test adds and
        /// Dispose can restore it.
        /// </summary>
        readonly byte[] reportBefore = File.Exists(ErrorReport) ? File.ReadAllBytes(ErrorReport) : null;
        readonly CustomInstaller installer = new CustomInstaller();

        public CustomInstallerTests()
        {
            source = Directory.CreateDirectory(Path.Combine(folder, "TEMP", "Flash-Cards")).FullName;
            File.WriteAllText(Path.Combine(source, "Flash-Cards.ini"), "[CEAppManager]");
            File.WriteAllText(Path.Combine(source, "Flash-Cards.cab"), "cab");
            string activeSync = Directory.CreateDirectory(Path.Combine(folder, "ActiveSync")).FullName;
            appDir = activeSync + @"\Flash-Cards";
            managerLog = Path.Combine(folder, "CEAPPMGR.log");
            // The tests expect the manager to write its record to this file, which ManagerRecord
            // then reads.
            Environment.SetEnvironmentVariable("CEAPPMGR_LOG", managerLog);

            SetValue(ActiveSyncKey, "InstalledDir", activeSync);
            SetValue(ActiveSyncKey + @"\AppMgr", "ReportErrors", 0);
            // An empty value name sets the key's default value, here the path of CEAPPMGR.EXE
            // beside the test assembly.
            SetValue(@"SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\CEAPPMGR.EXE", "", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CEAPPMGR.EXE"));
            // GetField returns null if no private instance field has this name, so the SetValue
            // call would then throw NullReferenceException.
            typeof(CustomInstaller).GetField("TEMP_PATH", BindingFlags.Instance | BindingFlags.NonPublic).SetValue(installer, source);
        }

        static void SetValue(string key, string name, object value)
        {
            // CreateSubKey opens the key if it exists, so each test's constructor overwrites the
            // values left by an earlier test.
            using (RegistryKey opened = Registry.LocalMachine.CreateSubKey(key))
            {
                opened.SetValue(name, value);
            }
        }

        /// <summary>
        /// What Mono's installutil does with an installer, /u giving uninstall: OnBeforeInstall or
        /// OnBeforeUninstall, Install, then OnAfterInstall or OnAfterUninstall, all with one state.
        /// </summary>
        static void InstallUtil(CustomInstaller installer, IDictionary state, bool uninstall = false)
        {
            Call(installer, uninstall ? "OnBeforeUninstall" : "OnBeforeInstall", state);
            installer.Install(state);
            Call(installer, uninstall ? "OnAfterUninstall" : "OnAfterInstall", state);
        }

        static void Call(Installer installer, string method, IDictionary state)
        {
            try
            {
                // The before and after hooks are protected on Installer, hence the NonPublic
                // lookup; Invoke still dispatches to CustomInstaller's overrides.
                typeof(Installer).GetMethod(method, BindingFlags.Instance | BindingFlags.NonPublic).Invoke(installer, new object[] { state });
            }
            catch (TargetInvocationException ex)
            {
                // Unwrapping lets tests assert on the installer's own exception message rather
                // than the reflection wrapper.
                throw ex.InnerException;
            }
        }

        /// <summary>The manager runs apart from the installer, so its record may come a little later.</summary>
        string ManagerRecord()
        {
            // Polls up to 100 times at 50 ms, about five seconds; the extra 100 ms gives the
            // writer time to finish. If the file never appears, ReadAllText throws.
            for (int i = 0; i < 100 && !File.Exists(managerLog); i++) Thread.Sleep(50);
            Thread.Sleep(100);
            return File.ReadAllText(managerLog);
        }

        [Fact]
        public void InstallCopiesTheFilesStartsTheManagerAndIsNotRepeated()
        {
            var state = new Hashtable();
            InstallUtil(installer, state);

            Assert.Equal("[CEAppManager]", File.ReadAllText(Path.Combine(appDir, "Flash-Cards.ini")));
            Assert.Equal("cab", File.ReadAllText(Path.Combine(appDir, "Flash-Cards.cab")));
            // One record line: the copied ini path followed by a newline.
            Assert.Equal(Path.Combine(appDir, "Flash-Cards.ini") + "\n", ManagerRecord());
            Assert.Equal(true, state["DidRegisterCEAppMgr"]);

            File.Delete(Path.Combine(appDir, "Flash-Cards.cab"));
            // A new installer with the same state finds the flag set, so the cab is not copied
            // again and the manager is not started again.
            InstallUtil(new CustomInstaller(), state);
            Assert.False(File.Exists(Path.Combine(appDir, "Flash-Cards.cab")));
            // Counts newline-terminated lines, so "a\n" splits into two parts, giving one.
            Assert.Equal(1, ManagerRecord().Split('\n').Length - 1);
        }

        [Fact]
        public void UninstallRemovesTheFilesAndTheFolder()
        {
            var state = new Hashtable();
            InstallUtil(installer, state);
            ManagerRecord(); // lets the manager finish before the test's folder goes
            InstallUtil(installer, new Hashtable(), uninstall: true);
            Assert.False(Directory.Exists(appDir));
            // An unchanged report shows that uninstall logged no failure.
            Assert.Equal(reportBefore, File.Exists(ErrorReport) ? File.ReadAllBytes(ErrorReport) : null);
        }

        [Fact]
        public void WithoutActiveSyncInstallFails()
        {
            Registry.LocalMachine.DeleteSubKeyTree(ActiveSyncKey);
            Exception thrown = Assert.ThrowsAny<Exception>(() => InstallUtil(installer, new Hashtable()));
            Assert.Equal("ActiveSync is not installed.", thrown.Message);
        }

        [Fact]
        public void FailuresWriteTheErrorReportAndFail()
        {
            // Without the source folder the copy fails.
            Directory.Delete(source, true);
            var state = new Hashtable();
            Exception thrown = Assert.ThrowsAny<Exception>(() => InstallUtil(installer, state));
            Assert.Equal("Could not completely install Flash-Cards.", thrown.Message);
            Assert.False(state.Contains("DidRegisterCEAppMgr"));
            // Skips the report's earlier content so only this test's entry is checked.
            string report = File.ReadAllText(ErrorReport).Substring(reportBefore?.Length ?? 0);
            Assert.Contains("Flash-Cards error at", report);

            // Uninstall of an app folder that holds a folder.
            Directory.CreateDirectory(Path.Combine(appDir, "Backup"));
            thrown = Assert.ThrowsAny<Exception>(() => InstallUtil(installer, new Hashtable(), uninstall: true));
            Assert.Equal("Could not completely install Flash-Cards.", thrown.Message);
            // The offset skips both the earlier content and the first failure's entry.
            Assert.Contains("Terget Site", File.ReadAllText(ErrorReport).Substring(report.Length + (reportBefore?.Length ?? 0)));
        }

        public void Dispose()
        {
            // Runs after each test, because xUnit makes a new instance per test.
            if (reportBefore != null) File.WriteAllBytes(ErrorReport, reportBefore);
            else File.Delete(ErrorReport);
            Directory.Delete(folder, true);
        }
    }
}
