namespace SellaVia.My
{
    using System.ComponentModel;
    using System.Diagnostics;
    
    
    /// <summary>
    ///Provides functionality for the Computer class.
    ///</summary>
    [
        global::System.CodeDom.Compiler.GeneratedCodeAttribute("MyTemplate", "11.0.0.0"),
         EditorBrowsableAttribute(EditorBrowsableState.Never)]
    internal class MyComputer : global::Microsoft.VisualBasic.Devices.Computer
    {
        
        [DebuggerHidden()]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public MyComputer()
        {
        }
    }
}
