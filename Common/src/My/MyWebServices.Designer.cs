using System;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace Common.My {
    [System.CodeDom.Compiler.GeneratedCodeAttribute("MyTemplate", "10.0.0.0")]
    [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
    class MyComputer : global::Microsoft.VisualBasic.Devices.Computer {
[global::System.Diagnostics.DebuggerHiddenAttribute()]
[global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
public MyComputer() {
}
    }
}
namespace Common.My {
    [System.CodeDom.Compiler.GeneratedCodeAttribute("MyTemplate", "10.0.0.0")]
    [global::Microsoft.VisualBasic.HideModuleNameAttribute()]
    [global::Microsoft.VisualBasic.CompilerServices.StandardModule()]
    sealed class MyProject {
      [global::System.ComponentModel.Design.HelpKeywordAttribute("My.Computer")]
      internal static MyComputer Computer {
[global::System.Diagnostics.DebuggerHiddenAttribute()]
get {
  return m_ComputerObjectProvider.GetInstance;
}
      }
      
      [global::System.ComponentModel.Design.HelpKeywordAttribute("My.WebServices")]
      internal static MyProject.MyWebServices WebServices {
[global::System.Diagnostics.DebuggerHiddenAttribute()]
get {
  return m_MyWebServicesObjectProvider.GetInstance;
}
      }
      
      [global::Microsoft.VisualBasic.MyGroupCollection("System.Web.Services.Protocols.SoapHttpClientProtocol", "Create__Instance__", "Dispose__Instance__", "")]
[global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
      internal sealed class MyWebServices {
        [global::System.Diagnostics.DebuggerHiddenAttribute()]
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
        public override bool Equals(object o) {
            return base.Equals(global::System.Runtime.CompilerServices.RuntimeHelpers.GetObjectValue(o));
        }
        [global::System.Diagnostics.DebuggerHiddenAttribute()]
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
        public override int GetHashCode() {
            return base.GetHashCode();
        }
        [global::System.Diagnostics.DebuggerHiddenAttribute()]
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
        internal new System.Type GetType() {
            return typeof(MyProject.MyWebServices);
        }
        [global::System.Diagnostics.DebuggerHiddenAttribute()]
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
        public override string ToString() {
            return base.ToString();
        }
        [global::System.Diagnostics.DebuggerHiddenAttribute()]
        private static T Create__Instance__<T>(T instance) where T : new() {
            if ((instance == null)) {
                return new T();
            }
            else {
                return instance;
            }
        }
        [global::System.Diagnostics.DebuggerHiddenAttribute()]
        private void Dispose__Instance__<T>(ref T instance) {
            instance = default(T);
        }
[global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
[global::System.Diagnostics.DebuggerHiddenAttribute()]
public MyWebServices() {
}
      }
      
      [global::System.Runtime.InteropServices.ComVisible(false)]
[global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
      sealed class ThreadSafeObjectProvider<T> where T : new() {

          readonly global::Microsoft.VisualBasic.MyServices.Internal.ContextValue<T> m_Context;
          [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
          [global::System.Diagnostics.DebuggerHiddenAttribute()]
          public ThreadSafeObjectProvider() {
              this.m_Context = new global::Microsoft.VisualBasic.MyServices.Internal.ContextValue<T>();
          }
          internal T GetInstance {
              [global::System.Diagnostics.DebuggerHiddenAttribute()]
              get {
                  T Value = this.m_Context.Value;
                  if ((Value == null)) {
                      Value = new T();
                      this.m_Context.Value = Value;
                  }
                  return Value;
              }
          }
      }
      
      static readonly ThreadSafeObjectProvider<MyComputer> m_ComputerObjectProvider = new ThreadSafeObjectProvider<MyComputer>();
[global::System.ComponentModel.Design.HelpKeywordAttribute("My.Application")]
      internal static MyApplication Application {
[global::System.Diagnostics.DebuggerHiddenAttribute()]
get {
  return m_AppObjectProvider.GetInstance;
}
      }
      
      static readonly ThreadSafeObjectProvider<MyApplication> m_AppObjectProvider = new ThreadSafeObjectProvider<MyApplication>();
[global::System.ComponentModel.Design.HelpKeywordAttribute("My.User")]
internal static Microsoft.VisualBasic.ApplicationServices.User User {
[global::System.Diagnostics.DebuggerHiddenAttribute()]
get {
  return m_UserObjectProvider.GetInstance;
}
      }

      static readonly ThreadSafeObjectProvider<Microsoft.VisualBasic.ApplicationServices.User> m_UserObjectProvider = new ThreadSafeObjectProvider<Microsoft.VisualBasic.ApplicationServices.User>();
      
      static readonly ThreadSafeObjectProvider<MyProject.MyWebServices> m_MyWebServicesObjectProvider = new ThreadSafeObjectProvider<MyProject.MyWebServices>();
    }
}
