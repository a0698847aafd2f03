using System;

namespace SellaVia.Common
{
    /// <summary>
    /// A plug-in named in the "PlugIns" configuration section; its menu item activates it.
    /// </summary>
    public interface IPlugIn
    {
        void Activate(IApplicationServices services);

        void DeActivate();
    }

    /// <summary>
    /// The name a plug-in shows in the menu; without it the class name is shown.
    /// </summary>
    [AttributeUsage(AttributeTargets.Class, AllowMultiple = false)]
    public class PlugInNameAttribute : Attribute
    {
        public PlugInNameAttribute(string name)
        {
            Name = name;
        }

        public string Name { get; }
    }
}
