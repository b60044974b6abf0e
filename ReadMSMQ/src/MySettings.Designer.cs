using System.ComponentModel;
using System.Diagnostics;
using System.Configuration;
using System.Windows.Forms;
using System.Net.Sockets;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Messaging;

namespace ReadMSMQ
{
    namespace My
    {
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "8.0.0.0")]
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal sealed class MySettings : global::System.Configuration.ApplicationSettingsBase
        {
            private static MySettings defaultInstance = ((MySettings)(global::System.Configuration.ApplicationSettingsBase.Synchronized(new MySettings())));

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public MySettings() : base()
            {
            }

            public static MySettings Default
            {
                get
                {
                    return defaultInstance;
                }
            }
        }
    }
}
