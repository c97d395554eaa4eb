using Microsoft.VisualBasic.CompilerServices;

namespace INFORMATION.My
{
  
  [System.CodeDom.Compiler.GeneratedCodeAttribute("MyTemplate", "11.0.0.0")]
  [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
  internal  class MyComputer : Microsoft.VisualBasic.Devices.Computer
  {
    
    [System.Diagnostics.DebuggerHiddenAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
    public MyComputer() {
    }
  }
}
