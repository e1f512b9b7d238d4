/*
 * Supplies the Visual Basic My objects (Application, Computer, User, Forms, WebServices) as lazily
 * created instances. Each static property reads GetInstance on its own ThreadSafeObjectProvider,
 * which builds the object on first use in the current context and returns that same object
 * afterwards. MyForms and MyWebServices are group classes. Their MyGroupCollection attributes name
 * the Create__Instance__ and Dispose__Instance__ methods that produce and release each member of
 * the group. MyForms also keeps a per-thread guard that stops a form type from being created while
 * it is already being created.
 */
using System;
using System.CodeDom.Compiler;
using System.Collections;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.ApplicationServices;
using Microsoft.VisualBasic.CompilerServices;
using Microsoft.VisualBasic.MyServices.Internal;

namespace BriveRo.My
{
    /// <summary>
    /// StandardModule lets callers use these members without qualifying them by MyProject, and
    /// HideModuleName keeps the module name out of IntelliSense.
    /// </summary>
    [StandardModule, HideModuleName, GeneratedCode("MyTemplate", "11.0.0.0")]
    internal static class MyProject
    {

        [EditorBrowsable(EditorBrowsableState.Never)]
        [MyGroupCollection("System.Windows.Forms.Form", "Create__Instance__", "Dispose__Instance__", "My.MyProject.Forms")]
        internal sealed class MyForms
        {

            /// <summary>
            /// Holds the form types currently under construction on this thread. It is null until
            /// the first creation on that thread, and each thread has its own table.
            /// </summary>
            [ThreadStatic]
            private static Hashtable m_FormBeingCreated;

            /// <summary>
            /// Returns the existing default form unless it is null or disposed. Otherwise it builds
            /// a new T. Closing a default form therefore yields a fresh one on the next read.
            /// </summary>
            [DebuggerHidden()]
            private static T Create__Instance__<T>(T Instance) where T : System.Windows.Forms.Form, new()
            {
                // Used inside the exception filter: it records the error in ProjectData and
                // returns true, so the filter goes on to test InnerException.
                bool SetProjectError(System.Exception exception)
                {
                    ProjectData.SetProjectError(exception);
                    return true;
                }

                if (Instance is null || Instance.IsDisposed)
                {
                    if (m_FormBeingCreated is object)
                    {
                        // Recursion guard, for example: if Form1's constructor reads its own
                        // default instance, the nested call finds typeof(Form1) already in the
                        // table and throws instead of recursing.
                        if (m_FormBeingCreated.ContainsKey(typeof(T)) == true)
                        {
                            throw new InvalidOperationException(Utils.GetResourceString("WinForms_RecursiveFormCreate"));
                        }
                    }
                    else
                    {
                        m_FormBeingCreated = new Hashtable();
                    }

                    // The type is added before construction, and the finally block removes it even
                    // when construction fails, so a later attempt can retry.
                    m_FormBeingCreated.Add(typeof(T), null);
                    try
                    {
                        return new T();
                    }
                    catch (System.Reflection.TargetInvocationException ex) when (SetProjectError(ex) && ex.InnerException is object)
                    {
                        // new T() reports constructor exceptions wrapped in
                        // TargetInvocationException. This rethrows with the inner message and
                        // keeps the inner exception attached.
                        throw new InvalidOperationException(Utils.GetResourceString("WinForms_SeeInnerException", ex.InnerException.Message), ex.InnerException);
                    }
                    finally
                    {
                        m_FormBeingCreated.Remove(typeof(T));
                    }
                }
                else
                {
                    return Instance;
                }
            }

            /// <summary>
            /// These overrides only hide object members from the editor. GetObjectValue passes a
            /// copy of a boxed value type, and the result is otherwise that of object.Equals.
            /// </summary>
            [EditorBrowsable(EditorBrowsableState.Never)]
            public override bool Equals(object o)
            {
                return base.Equals(RuntimeHelpers.GetObjectValue(o));
            }

            [EditorBrowsable(EditorBrowsableState.Never)]
            public override int GetHashCode()
            {
                return base.GetHashCode();
            }

            [EditorBrowsable(EditorBrowsableState.Never)]
            internal new Type GetType()
            {
                return typeof(MyForms);
            }

            [EditorBrowsable(EditorBrowsableState.Never)]
            public override string ToString()
            {
                return base.ToString();
            }

            /// <summary>
            /// Disposes the form and clears the caller's reference, so the next read goes through
            /// Create__Instance__ and builds a new form.
            /// </summary>
            [DebuggerHidden()]
            private void Dispose__Instance__<T>(ref T instance) where T : System.Windows.Forms.Form
            {
                instance.Dispose();
                instance = null;
            }

            [DebuggerHidden()]
            [EditorBrowsable(EditorBrowsableState.Never)]
            public MyForms() : base()
            {
            }
        }

        /// <summary>
        /// Wraps a ContextValue so that each context gets its own lazily built T.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Never)]
        [ComVisible(false)]
        internal sealed class ThreadSafeObjectProvider<T> where T : new()
        {
            internal T GetInstance
            {
                [DebuggerHidden()]
                get
                {
                    // The first read in a context creates T, and later reads in that context
                    // return the same object.
                    if (m_Context.Value is null)
                    {
                        m_Context.Value = new T();
                    }

                    return m_Context.Value;
                }
            }

            private readonly ContextValue<T> m_Context;

            [DebuggerHidden()]
            [EditorBrowsable(EditorBrowsableState.Never)]
            public ThreadSafeObjectProvider()
            {
                m_Context = new ContextValue<T>();
            }
        }
        /// <summary>
        /// The group for SOAP client proxies; its last attribute argument is empty.
        /// </summary>
        [MyGroupCollection("System.Web.Services.Protocols.SoapHttpClientProtocol", "Create__Instance__", "Dispose__Instance__", "")]
        [EditorBrowsable(EditorBrowsableState.Never)]
        internal sealed class MyWebServices
        {
            [EditorBrowsable(EditorBrowsableState.Never)]
            [DebuggerHidden()]
            public override bool Equals(object o)
            {
                return base.Equals(RuntimeHelpers.GetObjectValue(o));
            }

            [EditorBrowsable(EditorBrowsableState.Never)]
            [DebuggerHidden()]
            public override int GetHashCode()
            {
                return base.GetHashCode();
            }

            [EditorBrowsable(EditorBrowsableState.Never)]
            [DebuggerHidden()]
            internal new Type GetType()
            {
                return typeof(MyWebServices);
            }

            [EditorBrowsable(EditorBrowsableState.Never)]
            [DebuggerHidden()]
            public override string ToString()
            {
                return base.ToString();
            }

            /// <summary>
            /// Reuses a non-null instance and otherwise builds a new one; unlike MyForms, it has no
            /// recursion guard and no disposed check.
            /// </summary>
            [DebuggerHidden()]
            private static T Create__Instance__<T>(T instance) where T : new()
            {
                if (instance is null)
                {
                    return new T();
                }
                else
                {
                    return instance;
                }
            }

            /// <summary>
            /// Only clears the reference; the proxy itself is not disposed here.
            /// </summary>
            [DebuggerHidden()]
            private void Dispose__Instance__<T>(ref T instance)
            {
                instance = default;
            }

            [DebuggerHidden()]
            [EditorBrowsable(EditorBrowsableState.Never)]
            public MyWebServices() : base()
            {
            }
        }
        /// <summary>
        /// Each My property below delegates to its own provider, so repeated reads in one context
        /// return one object.
        /// </summary>
        [HelpKeyword("My.Application")]
        internal static MyApplication Application
        {
            [DebuggerHidden()]
            get
            {
                return m_AppObjectProvider.GetInstance;
            }
        }

        private readonly static ThreadSafeObjectProvider<MyApplication> m_AppObjectProvider = new ThreadSafeObjectProvider<MyApplication>();

        [HelpKeyword("My.Computer")]
        internal static MyComputer Computer
        {
            [DebuggerHidden()]
            get
            {
                return m_ComputerObjectProvider.GetInstance;
            }
        }

        private readonly static ThreadSafeObjectProvider<MyComputer> m_ComputerObjectProvider = new ThreadSafeObjectProvider<MyComputer>();

        [HelpKeyword("My.User")]
        internal static User User
        {
            [DebuggerHidden()]
            get
            {
                return m_UserObjectProvider.GetInstance;
            }
        }

        private readonly static ThreadSafeObjectProvider<User> m_UserObjectProvider = new ThreadSafeObjectProvider<User>();

        private static ThreadSafeObjectProvider<MyForms> m_MyFormsObjectProvider = new ThreadSafeObjectProvider<MyForms>();

        [HelpKeyword("My.Forms")]
        internal static MyForms Forms
        {
            [DebuggerHidden()]
            get
            {
                return m_MyFormsObjectProvider.GetInstance;
            }
        }

        [HelpKeyword("My.WebServices")]
        internal static MyWebServices WebServices
        {
            [DebuggerHidden()]
            get
            {
                return m_MyWebServicesObjectProvider.GetInstance;
            }
        }

        private readonly static ThreadSafeObjectProvider<MyWebServices> m_MyWebServicesObjectProvider = new ThreadSafeObjectProvider<MyWebServices>();
    }
}
