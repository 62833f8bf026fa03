namespace Dralatia.License.My {
    using System.CodeDom.Compiler;
    using Microsoft.VisualBasic.ApplicationServices;
    using Microsoft.VisualBasic.CompilerServices;
    using System.Diagnostics;
    using System.ComponentModel;

    [GeneratedCode("MyTemplate", "8.0.0.0"), EditorBrowsable(EditorBrowsableState.Never)]
    class MyApplication : ApplicationBase {
        [DebuggerNonUserCode]
        public MyApplication() {
        }
    }
}
