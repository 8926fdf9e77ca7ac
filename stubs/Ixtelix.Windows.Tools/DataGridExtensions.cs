// Stand-in for the vendor's Windows tools: puts the keyboard focus back into a DataGrid after a row was added or removed.
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Threading;

namespace Ixtelix.Windows.Tools
{
    public static class DataGridExtensions
    {
        /// <summary>Makes the selected row's first cell current and starts editing it.</summary>
        public static void TrySetFocusAndSelectCell(this DataGrid dg)
        {
            dg.Dispatcher.BeginInvoke(DispatcherPriority.Background, new System.Action(() =>
            {
                if (dg.SelectedItem == null || dg.Columns.Count == 0) return;
                dg.ScrollIntoView(dg.SelectedItem);
                dg.CurrentCell = new DataGridCellInfo(dg.SelectedItem, dg.Columns[0]);
                dg.Focus();
                dg.BeginEdit();
            }));
        }

        /// <summary>Puts the focus into the grid, on its current (or first) row.</summary>
        public static void TrySetFocusCell(this DataGrid dg)
        {
            dg.Dispatcher.BeginInvoke(DispatcherPriority.Background, new System.Action(() =>
            {
                var item = dg.SelectedItem ?? (dg.Items.Count > 0 ? dg.Items[0] : null);
                if (item == null || dg.Columns.Count == 0) return;
                dg.CurrentCell = new DataGridCellInfo(item, dg.Columns[0]);
                Keyboard.Focus(dg);
            }));
        }
    }
}
