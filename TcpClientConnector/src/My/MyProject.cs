/*
 * Supplies the My.Application, My.Computer, My.User and My.WebServices entry points. Each static
 * property reads its own ThreadSafeObjectProvider. On first access the provider builds an instance
 * and keeps it in a ContextValue slot, so later reads in the same context get that same object.
 * MyWebServices hides the object members from the editor and holds the helpers that create and
 * clear SOAP client proxy instances.
 */
using System;
using System.CodeDom.Compiler;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace TcpClientConnector.My
{
    [StandardModule, HideModuleName, GeneratedCode("MyTemplate", "8.0.0.0")]
    internal sealed class MyProject
    {
        [HelpKeyword("My.Application")]
        internal static MyApplication Application
        {
            [DebuggerHidden]
            get { return m_AppObjectProvider.GetInstance; }
        }

        [HelpKeyword("My.Computer")]
        internal static MyComputer Computer
        {
            [DebuggerHidden]
            get { return m_ComputerObjectProvider.GetInstance; }
        }


        [HelpKeyword("My.User")]
        internal static Microsoft.VisualBasic.ApplicationServices.User User
        {
            [DebuggerHidden]
            get { return m_UserObjectProvider.GetInstance; }
        }


        [HelpKeyword("My.WebServices")]
        internal static MyWebServices WebServices
        {
            [DebuggerHidden]
            get { return m_MyWebServicesObjectProvider.GetInstance; }
        }

        /// <summary>
        /// The MyGroupCollection attribute names the base type whose derived proxy classes are
        /// grouped under this class. It also names the methods used to create and dispose each of
        /// them. The last argument is empty.
        /// </summary>
        [MyGroupCollection("System.Web.Services.Protocols.SoapHttpClientProtocol", "Create__Instance__", "Dispose__Instance__", ""), EditorBrowsable(EditorBrowsableState.Never)]
        internal sealed class MyWebServices
        {
            [EditorBrowsable(EditorBrowsableState.Never), DebuggerHidden]
            public override bool Equals(object o)
            {
                // RuntimeHelpers.GetObjectValue copies a boxed value type before comparing. A
                // reference passes through unchanged, so equality stays the base object's
                // reference equality.
                return base.Equals(RuntimeHelpers.GetObjectValue(o));
            }
            
            [EditorBrowsable(EditorBrowsableState.Never), DebuggerHidden]
            public override int GetHashCode()
            {
                return base.GetHashCode();
            }
            
            [EditorBrowsable(EditorBrowsableState.Never), DebuggerHidden]
            internal new Type GetType()
            {
                return typeof(MyWebServices);
            }
            
            [EditorBrowsable(EditorBrowsableState.Never), DebuggerHidden]
            public override string ToString()
            {
                return base.ToString();
            }

            /// <summary>
            /// Returns the given instance when it is not null, otherwise a new T from its
            /// parameterless constructor. For example, a null proxy field yields a fresh proxy,
            /// while a field that is already set comes back as is.
            /// </summary>
            [DebuggerHidden]
            private static T Create__Instance__<T>(T instance) where T : new()
            {
                if (instance == null)
                {
                    return new T();
                }

                return instance;
            }

            [DebuggerHidden]
            private void Dispose__Instance__<T>(ref T instance)
            {
                // Only resets the caller's reference to default through ref. Nothing here disposes
                // the object it pointed to.
                instance = default(T);
            }

            [EditorBrowsable(EditorBrowsableState.Never), DebuggerHidden]
            public MyWebServices()
            {
            }
        }

        [EditorBrowsable(EditorBrowsableState.Never)]
        [ComVisible(false)]
        internal sealed class ThreadSafeObjectProvider<T> where T : new()
        {
            internal T GetInstance
            {
                [DebuggerHidden]
                get
                {
                    // The slot belongs to the current context. On null a T is built and stored, so
                    // each context creates its own instance once and then reuses it.
                    var value = m_Context.Value;
                    if (value == null)
                    {
                        value = new T();
                        m_Context.Value = value;
                    }

                    return value;
                }
            }

            [DebuggerHidden, EditorBrowsable(EditorBrowsableState.Never)]
            public ThreadSafeObjectProvider()
            {
                // Every provider owns a separate ContextValue, so the four providers never hand
                // out one another's objects.
                m_Context = new Microsoft.VisualBasic.MyServices.Internal.ContextValue<T>();
            }

            private readonly Microsoft.VisualBasic.MyServices.Internal.ContextValue<T> m_Context;
        }

        /// <summary>
        /// Static readonly fields are set once when MyProject is initialized, giving each My
        /// property one provider for the process.
        /// </summary>
        private static readonly ThreadSafeObjectProvider<MyComputer> m_ComputerObjectProvider = new ThreadSafeObjectProvider<MyComputer>();

        private static readonly ThreadSafeObjectProvider<MyApplication> m_AppObjectProvider = new ThreadSafeObjectProvider<MyApplication>();

        private static readonly ThreadSafeObjectProvider<Microsoft.VisualBasic.ApplicationServices.User> m_UserObjectProvider = new ThreadSafeObjectProvider<Microsoft.VisualBasic.ApplicationServices.User>();

        private static readonly ThreadSafeObjectProvider<MyWebServices> m_MyWebServicesObjectProvider = new ThreadSafeObjectProvider<MyWebServices>();
    }
}
