// Stand-in for the vendor's utilities library: the data grid view that its forms place.
using System.ComponentModel;
using System.Windows.Forms;

namespace Ixtelix.Utilities
{
    /// <summary>A DataGridView the designer creates inside the form's component container.</summary>
    public class ExtendedDataGridView : DataGridView
    {
        public ExtendedDataGridView() { }

        public ExtendedDataGridView(IContainer container)
        {
            container?.Add(this);
        }
    }
}
