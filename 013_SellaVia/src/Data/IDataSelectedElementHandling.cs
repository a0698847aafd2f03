using System;

namespace SellaVia.Data
{
    /// <summary>
    /// A form that edits <see cref="StructureData.SelectedElement"/>; made active through
    /// <see cref="StructureData.ActivateForm"/>.
    /// </summary>
    public interface IDataSelectedElementHandling
    {
        /// <summary>Called after the selection has changed: the form loads the new element.</summary>
        void DataSelectedElementChanged(object sender, EventArgs e);

        /// <summary>Called while the old element is still selected: the form writes its edits back.</summary>
        void DataSelectedElementChanging(object sender, EventArgs e);
    }
}
