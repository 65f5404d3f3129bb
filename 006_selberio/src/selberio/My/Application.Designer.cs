using System.Diagnostics;
using Microsoft.VisualBasic.ApplicationServices;
using Microsoft.VisualBasic.CompilerServices;
using Microsoft.VisualBasic.Devices;

namespace selberio.My
{
    // NOTE: This file is auto-generated; do not modify it directly.  To make changes,
// or if you encounter build errors in this file, go to the Project Designer
// (go to Project Properties or double-click the My Project node in
// Solution Explorer), and make changes on the Application tab.
//
[global::System.CodeDom.Compiler.GeneratedCodeAttribute("MyTemplate", "10.0.0.0"), global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
internal class MyApplication : Microsoft.VisualBasic.ApplicationServices.ApplicationBase
    {
    public MyApplication()
    {
    }
    }

[global::System.CodeDom.Compiler.GeneratedCodeAttribute("MyTemplate", "10.0.0.0"), global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
internal class MyComputer : Microsoft.VisualBasic.Devices.Computer
    {
    [global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
    [DebuggerHidden()]
    public MyComputer()
    {
    }
    }
}
