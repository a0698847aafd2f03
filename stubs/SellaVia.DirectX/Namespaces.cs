// Stand-ins for vendor namespaces that the 3-D view imports without using a member of them
// (SellaVia.ControlExt, SellaVia.Foundation, SellaVia.Localization, SellaVia.DirectX.Localization).
// Each holds one type so that the namespace exists.

namespace SellaVia.ControlExt
{
    /// <summary>Control extensions (none so far).</summary>
    public static class NamespaceDoc
    {
    }
}

namespace SellaVia.Foundation
{
    /// <summary>Foundation helpers (none so far).</summary>
    public static class NamespaceDoc
    {
    }
}

namespace SellaVia.Localization
{
    /// <summary>Localisation helpers (none so far).</summary>
    public static class NamespaceDoc
    {
    }
}

namespace SellaVia.DirectX.Localization
{
    /// <summary>Localisation of the 3-D view (none so far).</summary>
    public static class NamespaceDoc
    {
    }
}
