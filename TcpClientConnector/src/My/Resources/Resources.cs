/*
 * Exposes a ResourceManager for the assembly's TcpClientConnector.Resources resources, created on
 * first access. Alongside it is a settable Culture that callers can pass to resource lookups. No
 * typed resource properties are defined in this class.
 */
namespace TcpClientConnector.My.Resources
{

    // Code taken from StronglyTypedResourceBuilder auto-generated code.
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::Microsoft.VisualBasic.HideModuleNameAttribute()]
    [global::Microsoft.VisualBasic.CompilerServices.StandardModuleAttribute()]
    internal sealed class Resources
    {
        private static global::System.Resources.ResourceManager resourceMan;

        private static global::System.Globalization.CultureInfo resourceCulture;
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Resources.ResourceManager ResourceManager
        {
            get
            {
                // The manager is built only while resourceMan is null. Going through the temp
                // local assigns the field only after construction finishes.
                if (object.ReferenceEquals(resourceMan, null))
                {
                    // The base name is matched against this assembly's manifest resources, so
                    // lookups fail if the embedded name differs.
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("TcpClientConnector.Resources", typeof(Resources).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Globalization.CultureInfo Culture
        {
            get
            {
                // This stays null until set. Passing a null culture to ResourceManager lookups
                // makes them use the current UI culture.
                return resourceCulture;
            }
            set
            {
                resourceCulture = value;
            }
        }
    }
}
