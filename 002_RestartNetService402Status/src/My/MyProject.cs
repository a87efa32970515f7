/*
 * Creates the MyComputer instance behind My.Computer on first use, then returns that cached
 * instance on every later read from the same thread.
 */
namespace RestartNetService402Status.My {
    
    
    [global::Microsoft.VisualBasic.HideModuleNameAttribute()]
    [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("MyTemplate", "8.0.0.0")]
    internal static class MyProject {

        [global::System.ThreadStaticAttribute()]
        private static MyComputer m_Computer;

        internal static global::Microsoft.VisualBasic.Devices.Computer Computer {
            [global::System.Diagnostics.DebuggerHiddenAttribute()]
            get {
                // The field is null until the first read on a thread, because a ThreadStatic field
                // starts empty on each thread.
                if (m_Computer == null) {
                    m_Computer = new MyComputer();
                }
                return m_Computer;
            }
        }
    }
}
