using System.Collections.Generic;

namespace SellaVia.Common.Model
{
    /// <summary>
    /// An object made of parts of the same kind.
    /// </summary>
    public interface IComposite<T>
    {
        List<T> List { get; }
    }
}
