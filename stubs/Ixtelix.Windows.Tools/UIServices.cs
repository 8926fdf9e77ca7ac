// Stand-in for the vendor's Windows tools: the busy cursor of WPF windows, a VB module so callers may omit the name.
using System;
using System.Windows.Input;
using System.Windows.Threading;

namespace Ixtelix.Windows.Tools
{
    [Microsoft.VisualBasic.CompilerServices.StandardModule]
    public static class UIServices
    {
        private static bool _isBusy;

        /// <summary>
        /// Shows the busy cursor until the WPF dispatcher is idle again, i.e. for the rest of the current work.
        /// Without WPF loaded there is no dispatcher to be busy.
        /// </summary>
        public static void SetBusyState()
        {
            if (UIHelper.WpfLoaded) SetWpfBusyState();
        }

        private static void SetWpfBusyState()
        {
            if (_isBusy) return;
            _isBusy = true;
            Mouse.OverrideCursor = Cursors.Wait;
            var timer = new DispatcherTimer(DispatcherPriority.ApplicationIdle);
            timer.Tick += (s, e) =>
            {
                _isBusy = false;
                Mouse.OverrideCursor = null;
                timer.Stop();
            };
            timer.Start();
        }
    }
}
