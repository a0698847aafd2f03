namespace SellaVia.My
{
    using Microsoft.VisualBasic;
    using Microsoft.VisualBasic.CompilerServices;
    using System.ComponentModel;
    
    
    /// <summary>
    ///Provides functionality for the ApplicationBase class.
    ///</summary>
    [
        global::System.CodeDom.Compiler.GeneratedCodeAttribute("MyTemplate", "11.0.0.0"),
         EditorBrowsableAttribute(EditorBrowsableState.Never)]
    internal class MyApplication : global::Microsoft.VisualBasic.ApplicationServices.ApplicationBase
    {
        
        public MyApplication()
        {
        }
    }
}
