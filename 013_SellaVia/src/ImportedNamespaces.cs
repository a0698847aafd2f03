// Namespaces that the program imports without using a member of them. Each holds one type so that
// the namespace exists for Visual Basic's Imports.

namespace SellaVia.Common.Extensions
{
    /// <summary>Extensions of the common types (none so far).</summary>
    public static class NamespaceDoc
    {
    }
}

namespace SellaVia.ComponentModel
{
    /// <summary>Component model helpers (none so far).</summary>
    public static class NamespaceDoc
    {
    }
}

namespace SellaVia.Interfaces
{
    /// <summary>Shared interfaces (none so far).</summary>
    public static class NamespaceDoc
    {
    }
}

namespace SellaVia.Memo
{
    /// <summary>Memo helpers (none so far).</summary>
    public static class NamespaceDoc
    {
    }
}

namespace SellaVia.Test.XML
{
    /// <summary>XML test helpers (none so far).</summary>
    public static class NamespaceDoc
    {
    }
}
