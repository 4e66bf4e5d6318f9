/*
 * Exposes one MyApplication instance, created once when the class is first used, through the
 * Application property. Every caller gets that same object. Warning 1591, about missing XML
 * documentation comments, is off throughout.
 */
#pragma warning disable 1591

namespace GalnoTor.My {
    
    
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("MyTemplate", "8.0.0.0")]
    [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
    internal static class MyProject {
        
        /// <summary>
        /// Readonly, so Application always returns this same instance.
        /// </summary>
        private static readonly MyApplication m_MyApplication = new MyApplication();
        
        [global::System.ComponentModel.Design.HelpKeywordAttribute("My.Application")]
        internal static MyApplication Application {
            [global::System.Diagnostics.DebuggerHidden()]
            get {
                return m_MyApplication;
            }
        }
    }
}

#pragma warning restore 1591
