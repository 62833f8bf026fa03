namespace Dralatia.License.My {
    using System.CodeDom.Compiler;
    using System.ComponentModel;
    using System.Diagnostics;

    [GeneratedCode("MyTemplate", "8.0.0.0"), EditorBrowsable(EditorBrowsableState.Never)]
    class MyComputer : Microsoft.VisualBasic.Devices.Computer {
        [EditorBrowsable(EditorBrowsableState.Never), DebuggerHidden]
        public MyComputer() {
        }
    }
}
