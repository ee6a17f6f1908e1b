namespace InstallerDLL.My
{
    using global::System;
    using global::System.CodeDom.Compiler;
    using global::System.ComponentModel;
    using global::System.Configuration;
    using global::System.Diagnostics;
    using global::Microsoft.VisualBasic;
    using global::Microsoft.VisualBasic.CompilerServices;

    [global::Microsoft.VisualBasic.HideModuleName()]
    [DebuggerNonUserCode()]
    [StandardModule()]
    internal sealed class MySettingsProperty
    {
        [global::System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")]
        internal static global::InstallerDLL.My.MySettings Settings
        {
            get
            {
                return global::InstallerDLL.My.MySettings.Default;
            }
        }
    }
}
