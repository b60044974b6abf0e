using System.CodeDom.Compiler;
using System.Diagnostics;
using System.ComponentModel;

namespace TcpClientConnector.My
{
    [GeneratedCode("MyTemplate", "8.0.0.0")]
    [EditorBrowsable(EditorBrowsableState.Never)]
    class MyComputer : Microsoft.VisualBasic.Devices.Computer
    {
        [EditorBrowsable(EditorBrowsableState.Never)]
        [DebuggerHidden()]
        public MyComputer() : base()
        {
        }
    }
}
