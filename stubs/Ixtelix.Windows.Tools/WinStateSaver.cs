// Stand-in for the vendor's Windows tools: keeps a WPF window's size and position between runs.
using System.Windows;
using Microsoft.Win32;

namespace Ixtelix.Windows.Tools
{
    /// <summary>Window geometry under HKCU\Software\IXTELIX\WindowStates\&lt;window type&gt;.</summary>
    public class WinStateSaver
    {
        private const string KeyRoot = @"Software\IXTELIX\WindowStates\";

        public static WinStateSaver Current { get; } = new WinStateSaver();

        /// <summary>Restores the geometry stored for the window's type; nothing stored leaves it as it is.</summary>
        public void GetWindowSizeAndPosition(Window win)
        {
            using (var key = Registry.CurrentUser.OpenSubKey(KeyRoot + win.GetType().FullName))
            {
                if (key == null) return;
                win.WindowStartupLocation = WindowStartupLocation.Manual;
                win.Left = double.Parse((string)key.GetValue("Left", "0"));
                win.Top = double.Parse((string)key.GetValue("Top", "0"));
                win.Width = double.Parse((string)key.GetValue("Width", win.Width.ToString()));
                win.Height = double.Parse((string)key.GetValue("Height", win.Height.ToString()));
                if ((string)key.GetValue("State", "") == nameof(WindowState.Maximized)) win.WindowState = WindowState.Maximized;
            }
        }

        /// <summary>Stores the window's normal (restore) bounds and whether it is maximised.</summary>
        public void SetWindowSizeAndPosition(Window win)
        {
            var bounds = win.RestoreBounds.IsEmpty ? new Rect(win.Left, win.Top, win.Width, win.Height) : win.RestoreBounds;
            using (var key = Registry.CurrentUser.CreateSubKey(KeyRoot + win.GetType().FullName))
            {
                key.SetValue("Left", bounds.Left.ToString());
                key.SetValue("Top", bounds.Top.ToString());
                key.SetValue("Width", bounds.Width.ToString());
                key.SetValue("Height", bounds.Height.ToString());
                key.SetValue("State", win.WindowState.ToString());
            }
        }
    }
}
