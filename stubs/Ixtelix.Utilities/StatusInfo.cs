// Stand-in for the vendor's utilities library: a small progress window (bar and info text) shown during long runs.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Ixtelix.Utilities
{
    public class StatusInfo : Form
    {
        private readonly ProgressBar _bar = new ProgressBar { Dock = DockStyle.Bottom };
        private readonly Label _info = new Label { Dock = DockStyle.Fill, TextAlign = ContentAlignment.MiddleLeft };
        private int _value;

        public StatusInfo()
        {
            FormBorderStyle = FormBorderStyle.FixedDialog;
            ControlBox = false;
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterScreen;
            ClientSize = new Size(360, 70);
            Controls.Add(_info);
            Controls.Add(_bar);
        }

        public int Minimum { get => _bar.Minimum; set => _bar.Minimum = value; }
        public int Maximum { get => _bar.Maximum; set => _bar.Maximum = value; }

        /// <summary>Callers may count past Maximum; the bar then stays full.</summary>
        public int Value
        {
            get => _value;
            set
            {
                _value = value;
                _bar.Value = Math.Max(_bar.Minimum, Math.Min(_bar.Maximum, value));
            }
        }

        /// <summary>
        /// Shows the window owned by the host window behind owner's handle. A handle that is no window of
        /// this process (a host window elsewhere, or 0) shows it without owner.
        /// </summary>
        public new void Show(IWin32Window owner)
        {
            var form = Control.FromHandle(owner?.Handle ?? IntPtr.Zero)?.TopLevelControl as Form;
            if (form == null) Show(); else base.Show(form);
        }

        public string InfoText
        {
            get => _info.Text;
            set
            {
                _info.Text = value;
                _info.Refresh();
            }
        }
    }
}
