// Stand-in for the vendor's common UI library: opens a window on its data.
using System.Windows;
using Ixtelix.Windows.Tools;

namespace Ixtelix.Common.UI
{
    public static class WindowManager
    {
        /// <summary>
        /// Creates a <typeparamref name="T"/> on <paramref name="dataContext"/> and shows it, modal or not; a title
        /// that is not empty replaces the window's own, an owner is set when given. With
        /// <paramref name="keepSizeAndPosition"/> the window reopens where it was closed.
        /// </summary>
        public static Window OpenWindow<T>(object dataContext, bool modal, string title, Window owner, bool keepSizeAndPosition)
            where T : Window, new()
        {
            var win = new T { DataContext = dataContext };
            if (!string.IsNullOrEmpty(title)) win.Title = title;
            if (owner != null) win.Owner = owner;
            if (keepSizeAndPosition)
            {
                WinStateSaver.Current.GetWindowSizeAndPosition(win);
                win.Closing += (s, e) => WinStateSaver.Current.SetWindowSizeAndPosition(win);
            }
            if (modal) win.ShowDialog(); else win.Show();
            return win;
        }
    }
}
