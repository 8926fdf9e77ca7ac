// Stand-in for the vendor's utilities library: a host program's native window handle as a window owner.
using System;
using System.Windows.Forms;

namespace Ixtelix.Utilities
{
    public class WindowWrapper : IWin32Window
    {
        public WindowWrapper(int handle) { Handle = new IntPtr(handle); }
        public IntPtr Handle { get; }
    }
}
