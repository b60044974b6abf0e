using System.ComponentModel;
using System.Diagnostics;
using System.Windows.Forms;
using System.Net.Sockets;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Messaging;

namespace ReadMSMQ
{
    namespace My
    {
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("MyTemplate", "8.0.0.0")]
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
        internal class MyApplication : global::Microsoft.VisualBasic.ApplicationServices.ApplicationBase
        {
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public MyApplication()
            {
            }
        }
    }
}
