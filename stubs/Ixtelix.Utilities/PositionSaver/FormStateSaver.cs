// Stand-in for the vendor's utilities library: designer component that keeps a form's position and size between runs.
using System;
using System.Drawing;
using System.Windows.Forms;
using Microsoft.Win32;

namespace Ixtelix.Utilities.PositionSaver
{
    /// <summary>
    /// Restores <see cref="FormToSave"/>'s bounds and window state when it loads and stores them when it
    /// closes, under HKCU\Software\IXTELIX\FormStates\&lt;form type&gt;.
    /// </summary>
    public class FormStateSaver : System.ComponentModel.Component
    {
        private const string KeyRoot = @"Software\IXTELIX\FormStates\";
        private Form _form;

        public Form FormToSave
        {
            get => _form;
            set
            {
                if (_form != null)
                {
                    _form.Load -= Restore;
                    _form.FormClosing -= Store;
                }
                _form = value;
                if (_form != null)
                {
                    _form.Load += Restore;
                    _form.FormClosing += Store;
                }
            }
        }

        private string KeyName => KeyRoot + _form.GetType().FullName;

        private void Restore(object sender, EventArgs e)
        {
            using (var key = Registry.CurrentUser.OpenSubKey(KeyName))
            {
                if (key == null) return;
                var bounds = new Rectangle((int)key.GetValue("Left", _form.Left), (int)key.GetValue("Top", _form.Top),
                                           (int)key.GetValue("Width", _form.Width), (int)key.GetValue("Height", _form.Height));
                _form.StartPosition = FormStartPosition.Manual;
                _form.Bounds = bounds;
                if ((int)key.GetValue("State", 0) == (int)FormWindowState.Maximized)
                    _form.WindowState = FormWindowState.Maximized;
            }
        }

        private void Store(object sender, FormClosingEventArgs e)
        {
            var bounds = _form.WindowState == FormWindowState.Normal ? _form.Bounds : _form.RestoreBounds;
            using (var key = Registry.CurrentUser.CreateSubKey(KeyName))
            {
                key.SetValue("Left", bounds.Left);
                key.SetValue("Top", bounds.Top);
                key.SetValue("Width", bounds.Width);
                key.SetValue("Height", bounds.Height);
                key.SetValue("State", (int)_form.WindowState);
            }
        }
    }
}
