using System.Runtime.CompilerServices;
using Microsoft.VisualBasic;

namespace LorroNo.My
{
    [Microsoft.VisualBasic.CompilerServices.StandardModule]
    [System.Diagnostics.DebuggerNonUserCode]
    [Microsoft.VisualBasic.HideModuleName]
    internal sealed class MySettingsProperty
    {
        [System.ComponentModel.Design.HelpKeyword("My.Settings")]
        internal static MySettings Settings
        {
            get { return MySettings.Default; }
        }
    }
}
