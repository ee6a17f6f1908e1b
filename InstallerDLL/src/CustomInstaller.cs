/*
 * Installer custom actions for deploying a mobile-device application through ActiveSync. Before
 * install, the class finds the ActiveSync install directory in the registry and copies the staged
 * files from TEMP_PATH into a subfolder of it. It then starts the CE application manager with the
 * copied ini file. Before uninstall, it deletes that subfolder's files and then the folder itself.
 * Both handlers read the same ReportErrors registry flag to choose debug behavior, append failure
 * details to a text file in the system folder, and rethrow so the installer run fails.
 */
using System;
using System.ComponentModel;
using System.Configuration.Install;
using System.Diagnostics;
using System.IO;
using Microsoft.VisualBasic;
using Microsoft.Win32;


namespace InstallerDLL
{
    /// <summary>
    /// RunInstaller(true) lets installer tooling such as InstallUtil or setup-project custom
    /// actions find and create this class when it runs the assembly's install and uninstall steps.
    /// </summary>
    [RunInstaller(true)]
    public class CustomInstaller : Installer
    {
        /// <summary>
        /// Container created by InitializeComponent and released in Dispose; nothing is added to it
        /// in the shown code.
        /// </summary>
        private global::System.ComponentModel.IContainer components;

        /// <summary>
        /// Standard designer dispose pattern: the container is disposed only on an explicit
        /// Dispose, and the finally block makes sure the base Installer is disposed even if that
        /// throws.
        /// </summary>
        [DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            try
            {
                if (disposing && this.components != null)
                {
                    this.components.Dispose();
                }
            }
            finally
            {
                base.Dispose(disposing);
            }
        }

        [DebuggerStepThrough()]
        private void InitializeComponent()
        {
            this.components = new global::System.ComponentModel.Container();
        }

        /// <summary>
        /// Registry paths are all read from HKEY_LOCAL_MACHINE; the App Paths key's unnamed default
        /// value holds the full path of the CE application manager executable.
        /// </summary>
        const string CEAPPMGR_PATH = @"SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\CEAPPMGR.EXE";
        const string ACTIVESYNC_INSTALL_PATH = @"SOFTWARE\Microsoft\Windows CE Services";
        const string APPMGR_PATH = @"SOFTWARE\Microsoft\Windows CE Services\AppMgr";
        const string INSTALLED_DIR = "InstalledDir";
        const string CEAPPMGR_EXE_FILE = "CEAPPMGR.EXE";
        /// <summary>
        /// Ini file name that is handed to the application manager once it has been copied into the
        /// install folder.
        /// </summary>
        const string CEAPPMGR_INI_FILE = "Flash-Cards.ini";
        const string APP_SUBDIR = @"\Flash-Cards";

        /// <summary>
        /// Staging folder under the system directory, for example "C:\Windows\system32" plus
        /// "\TEMP\" plus the app folder name; BeforeInstall copies every file found here.
        /// </summary>
        readonly string TEMP_PATH = System.Environment.SystemDirectory + @"\TEMP\Flash-Cards";


        /// <summary>
        /// Handlers are hooked before InitializeComponent, so they are in place by the time the
        /// installer framework raises BeforeInstall or BeforeUninstall.
        /// </summary>
        public CustomInstaller()
        {
            this.BeforeInstall += new InstallEventHandler(CustomInstaller_BeforeInstall);
            this.BeforeUninstall += new InstallEventHandler(CustomInstaller_BeforeUninstall);
            InitializeComponent();
        }

        /// <summary>
        /// Builds the app folder from the ActiveSync InstalledDir value, so install and uninstall
        /// both work on the same path; it throws if the ActiveSync key is absent.
        /// </summary>
        string GetAppInstallDirectory()
        {
            RegistryKey syncKey = Registry.LocalMachine.OpenSubKey(ACTIVESYNC_INSTALL_PATH);
            if(syncKey == null)
            {
                throw new Exception("ActiveSync is not installed.");
            }
            string activeSyncDir = (string)syncKey.GetValue(INSTALLED_DIR);
            // APP_SUBDIR already begins with a backslash, so a plain concatenation works:
            // "C:\Sync" becomes "C:\Sync" followed by that subfolder.
            string installDir = activeSyncDir + APP_SUBDIR;
            syncKey.Close();

            return installDir;
        }

        private void CustomInstaller_BeforeInstall(object sender, InstallEventArgs e)
        {
            int debugState = 0;

            // Called outside the try block, so a missing ActiveSync key fails the install without
            // writing the error log.
            string installDir = GetAppInstallDirectory();

            // SavedState is the installer's state dictionary; the flag keeps the copy and
            // registration from running again when the same state already records them.
            if (!e.SavedState.Contains("DidRegisterCEAppMgr"))
            {
                string ceAppMgrPath;
                try
                {
                    RegistryKey appMgrKey = Registry.LocalMachine.OpenSubKey(APPMGR_PATH);
                    if (appMgrKey != null)
                    {
                        try
                        {
                            // ReportErrors must be a DWORD; when it is missing, GetValue returns
                            // null and the unboxing throws, and a string value throws too, so
                            // either case leaves debugState at 0.
                            debugState = (int)appMgrKey.GetValue("ReportErrors");
                        }
                        catch (Exception)
                        {
                            debugState = 0;
                        }
                        appMgrKey.Close();
                    }

                    // CreateDirectory does nothing when the folder already exists, so a repeat
                    // install reuses it.
                    Directory.CreateDirectory(installDir);
                    // Only top-level files are copied, with overwrite on; if TEMP_PATH does not
                    // exist, GetFiles throws and the catch below logs it.
                    foreach (String copyMe in Directory.GetFiles(TEMP_PATH))
                    {
                        File.Copy(copyMe, Path.Combine(installDir, Path.GetFileName(copyMe)), true);
                    }

                    RegistryKey ceRegKey = Registry.LocalMachine.OpenSubKey(CEAPPMGR_PATH);
                    // GetValue(null) reads the key's default value, which is the manager's
                    // executable path.
                    ceAppMgrPath = (string)ceRegKey.GetValue(null);
                    ceRegKey.Close();

                    string customIniFilePath = Path.Combine(installDir, CEAPPMGR_INI_FILE);
                    // The ini path is quoted so a path with spaces reaches the manager as one
                    // argument; the process is started but not waited for.
                    System.Diagnostics.Process.Start(ceAppMgrPath, "\"" + customIniFilePath + "\"");
                }
                catch (Exception ex)
                {
                    try
                    {
                        // FreeFile returns an unused file number, and Append mode creates the log
                        // file or adds to it, so earlier failures are kept.
                        int fileNumber = FileSystem.FreeFile();
                        FileSystem.FileOpen(fileNumber, System.Environment.GetFolderPath(Environment.SpecialFolder.System) + @"\Flash-Cards OnBeforeInstall ERROR.txt", OpenMode.Append, OpenAccess.Write, OpenShare.Default);
                        FileSystem.WriteLine(fileNumber, "Flash-Cards error at " + System.DateTime.Now.ToString() + ".");
                        FileSystem.WriteLine(fileNumber, " ");
                        FileSystem.WriteLine(fileNumber, " ");

                        if (ex.StackTrace != null)
                        {
                            FileSystem.WriteLine(fileNumber, "Stack Trace");
                            FileSystem.WriteLine(fileNumber, ex.StackTrace);
                            FileSystem.WriteLine(fileNumber, " ");
                        }
                        else
                        {
                            FileSystem.WriteLine(fileNumber, "Stack Trace is null.");
                            FileSystem.WriteLine(fileNumber, " ");
                        }

                        if (ex.InnerException != null)
                        {
                            FileSystem.WriteLine(fileNumber, "Inner Exception");
                            FileSystem.WriteLine(fileNumber, ex.InnerException.ToString());
                            FileSystem.WriteLine(fileNumber, " ");
                        }
                        else
                        {
                            FileSystem.WriteLine(fileNumber, "Inner Exception is null.");
                            FileSystem.WriteLine(fileNumber, " ");
                        }

                        if (ex.Message != null)
                        {
                            FileSystem.WriteLine(fileNumber, ex.Message);
                            FileSystem.WriteLine(fileNumber, " ");
                        }
                        else
                        {
                            FileSystem.WriteLine(fileNumber, "Message is null.");
                            FileSystem.WriteLine(fileNumber, " ");
                        }

                        if (ex.HelpLink != null)
                        {
                            FileSystem.WriteLine(fileNumber, "Help Link");
                            FileSystem.WriteLine(fileNumber, ex.HelpLink);
                            FileSystem.WriteLine(fileNumber, " ");
                        }
                        else
                        {
                            FileSystem.WriteLine(fileNumber, "Help Link is null.");
                            FileSystem.WriteLine(fileNumber, " ");
                        }

                        // Each Data entry is written through Current.ToString(), which for a
                        // dictionary enumerator gives the DictionaryEntry type name rather than
                        // its key and value.
                        try
                        {
                            FileSystem.WriteLine(fileNumber, "Data");
                            System.Collections.IDictionaryEnumerator enumerator = ex.Data.GetEnumerator();
                            while (enumerator.MoveNext())
                            {
                                FileSystem.WriteLine(fileNumber, enumerator.Current.ToString());
                                FileSystem.WriteLine(fileNumber, " ");
                            }
                        }
                        catch (Exception)
                        {
                            FileSystem.WriteLine(fileNumber, "null");
                        }

                        FileSystem.FileClose(fileNumber);
                    }
                    catch (Exception ex2)
                    {
                        // If the log cannot be written, this wrapped exception replaces the
                        // original one, and the debug branch below is not reached.
                        throw new Exception("  !!ERROR WRITING ERROR!!  " + ex2);
                    }

                    // With ReportErrors = 1 the raised message is the original stack trace;
                    // otherwise it is a generic message. Either way the install step fails.
                    if (debugState == 1)
                    {
                        throw new Exception(ex.StackTrace);
                    }
                    else
                    {
                        throw new Exception("Could not completely install Flash-Cards.");
                    }
                }
                // Only reached when the try block completes, because every path through the catch
                // throws.
                e.SavedState.Add("DidRegisterCEAppMgr", true);
            }
        }

        /// <summary>
        /// Reverses the install by removing the files from the same folder GetAppInstallDirectory
        /// resolves; the ini file and manager registration are not touched here.
        /// </summary>
        private void CustomInstaller_BeforeUninstall(object sender, InstallEventArgs e)
        {
            int debugState = 0;

            string installDir = GetAppInstallDirectory();
            try
            {
                RegistryKey appMgrKey = Registry.LocalMachine.OpenSubKey(APPMGR_PATH);
                if (appMgrKey != null)
                {
                    try
                    {
                        debugState = (int)appMgrKey.GetValue("ReportErrors");
                    }
                    catch (Exception)
                    {
                        debugState = 0;
                    }
                    appMgrKey.Close();
                }

                // In debug mode (ReportErrors = 1), a message box stops before each deletion step
                // so the paths can be checked while it runs.
                if (debugState == 1)
                {
                    Interaction.MsgBox("Install Path: " + installDir, MsgBoxStyle.OkOnly, "Uninstall Flash-Cards Debug");
                }

                // Only top-level files are removed, matching the flat copy done at install time.
                foreach (String deleteMe in Directory.GetFiles(installDir))
                {
                    if (debugState == 1)
                    {
                        Interaction.MsgBox("Deleting " + deleteMe, MsgBoxStyle.OkOnly, "Uninstall Flash-Cards Debug");
                    }
                    File.Delete(deleteMe);
                }

                if (debugState == 1)
                {
                    Interaction.MsgBox("Deleting " + installDir, MsgBoxStyle.OkOnly, "Uninstall Flash-Cards Debug");
                }
                // Non-recursive delete: it throws if a subfolder or an undeleted file is still
                // there, and that error goes to the log below.
                Directory.Delete(installDir);
            }
            catch (Exception ex)
            {
                try
                {
                    int fileNumber = FileSystem.FreeFile();
                    // Uninstall failures are appended to the same log file as install failures.
                    FileSystem.FileOpen(fileNumber, System.Environment.GetFolderPath(Environment.SpecialFolder.System) + @"\Flash-Cards OnBeforeInstall ERROR.txt", OpenMode.Append, OpenAccess.Write, OpenShare.Default);
                    FileSystem.WriteLine(fileNumber, "Flash-Cards error at " + System.DateTime.Now.ToString() + ".");
                    FileSystem.WriteLine(fileNumber, " ");
                    FileSystem.WriteLine(fileNumber, " ");

                    if (ex.StackTrace != null)
                    {
                        FileSystem.WriteLine(fileNumber, "Stack Trace");
                        FileSystem.WriteLine(fileNumber, ex.StackTrace);
                        FileSystem.WriteLine(fileNumber, " ");
                    }
                    else
                    {
                        FileSystem.WriteLine(fileNumber, "Stack Trace is null.");
                        FileSystem.WriteLine(fileNumber, " ");
                    }

                    if (ex.InnerException != null)
                    {
                        FileSystem.WriteLine(fileNumber, "Inner Exception");
                        FileSystem.WriteLine(fileNumber, ex.InnerException.ToString());
                        FileSystem.WriteLine(fileNumber, " ");
                    }
                    else
                    {
                        FileSystem.WriteLine(fileNumber, "Inner Exception is null.");
                        FileSystem.WriteLine(fileNumber, " ");
                    }

                    if (ex.Message != null)
                    {
                        FileSystem.WriteLine(fileNumber, ex.Message);
                        FileSystem.WriteLine(fileNumber, " ");
                    }
                    else
                    {
                        FileSystem.WriteLine(fileNumber, "Message is null.");
                        FileSystem.WriteLine(fileNumber, " ");
                    }

                    if (ex.HelpLink != null)
                    {
                        FileSystem.WriteLine(fileNumber, "Help Link");
                        FileSystem.WriteLine(fileNumber, ex.HelpLink);
                        FileSystem.WriteLine(fileNumber, " ");
                    }
                    else
                    {
                        FileSystem.WriteLine(fileNumber, "Help Link is null.");
                        FileSystem.WriteLine(fileNumber, " ");
                    }

                    try
                    {
                        FileSystem.WriteLine(fileNumber, "Data");
                        System.Collections.IDictionaryEnumerator enumerator = ex.Data.GetEnumerator();
                        while (enumerator.MoveNext())
                        {
                            FileSystem.WriteLine(fileNumber, enumerator.Current.ToString());
                            FileSystem.WriteLine(fileNumber, " ");
                        }
                    }
                    catch (Exception)
                    {
                        FileSystem.WriteLine(fileNumber, "null");
                    }

                    try
                    {
                        FileSystem.WriteLine(fileNumber, "Data");
                        System.Collections.IDictionaryEnumerator enumerator = ex.Data.GetEnumerator();
                        while (enumerator.MoveNext())
                        {
                            FileSystem.WriteLine(fileNumber, enumerator.Current.ToString());
                            FileSystem.WriteLine(fileNumber, " ");
                        }
                    }
                    catch (Exception)
                    {
                        FileSystem.WriteLine(fileNumber, "null");
                    }

                    // TargetSite is the method that threw, so the log also names where the failure
                    // started.
                    if (ex.TargetSite != null)
                    {
                        FileSystem.WriteLine(fileNumber, "Terget Site");
                        FileSystem.WriteLine(fileNumber, ex.TargetSite.ToString());
                    }
                    else
                    {
                        FileSystem.WriteLine(fileNumber, "Target Site is null.");
                        FileSystem.WriteLine(fileNumber, " ");
                    }

                    FileSystem.FileClose(fileNumber);
                }
                catch (Exception ex2)
                {
                    throw new Exception("  !!ERROR WRITING ERROR!!  " + ex2);
                }

                // Uses the same ReportErrors choice as BeforeInstall, so a failed uninstall also
                // ends with an exception thrown to the installer.
                if (debugState == 1)
                {
                    throw new Exception(ex.StackTrace);
                }
                else
                {
                    throw new Exception("Could not completely install Flash-Cards.");
                }
            }
        }
    }
}
