// Stand-in for the vendor's Windows tools: the wait cursor around long operations (Windows Forms and WPF) and the data check of an edit dialog.
using System;
using System.ComponentModel;
using System.Linq;

namespace Ixtelix.Windows.Tools
{
    public static class UIHelper
    {
        /// <summary>WPF types are only touched once the process has loaded WPF (Mono has none).</summary>
        internal static bool WpfLoaded => AppDomain.CurrentDomain.GetAssemblies().Any(a => a.GetName().Name == "PresentationFramework");

        /// <summary>Shows the wait cursor over every open window of the application.</summary>
        public static void SetWaitCursor()
        {
            System.Windows.Forms.Application.UseWaitCursor = true;
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
            if (WpfLoaded) SetWpfCursor(true);
        }

        public static void RemoveWaitCursor()
        {
            System.Windows.Forms.Application.UseWaitCursor = false;
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
            if (WpfLoaded) SetWpfCursor(false);
        }

        private static void SetWpfCursor(bool wait)
        {
            System.Windows.Input.Mouse.OverrideCursor = wait ? System.Windows.Input.Cursors.Wait : null;
        }

        /// <summary>
        /// True when the record reports no error; otherwise the error is shown (when asked, with the
        /// warning sound) and False is returned.
        /// </summary>
        public static bool CheckData(object data, string caption, bool showMessage, bool beep)
        {
            string error = (data as IDataErrorInfo)?.Error;
            if (string.IsNullOrEmpty(error)) return true;
            if (showMessage)
                System.Windows.MessageBox.Show(error, caption, System.Windows.MessageBoxButton.OK,
                    beep ? System.Windows.MessageBoxImage.Exclamation : System.Windows.MessageBoxImage.None);
            return false;
        }
    }
}
