// Stand-in for the vendor's translation library: the label and message catalogues are not to be had.
using System;
using System.Linq;
using System.Windows.Forms;

namespace Ixtelix.TextTranslation
{
    /// <summary>
    /// Process-wide translation settings and look-ups. Without catalogues a label is the caller's default
    /// text and a message is a box showing its number and arguments.
    /// </summary>
    public static class GetLabelsMessages
    {
        /// <summary>Product whose catalogue is read (25 for the asset accounting).</summary>
        public static int ProductNumber { get; set; }

        /// <summary>Catalogue file variant ("" or e.g. "lblprinter").</summary>
        public static string FileNameSuffix { get; set; } = "";

        public static string GetLabel(int group, int index, string defaultText)
        {
            return defaultText;
        }

        /// <summary>
        /// Shows message <paramref name="msgNr"/>. The catalogue that gives each message its buttons is
        /// not to be had, so the box offers Yes, No and Cancel and returns the button pressed.
        /// </summary>
        public static DialogResult GetMsg(int msgNr, params string[] args)
        {
            args = args ?? new string[0];
            var text = string.Join(Environment.NewLine,
                new[] { "Meldung " + msgNr }.Concat(args.Where(a => !string.IsNullOrEmpty(a))));
            return MessageBox.Show(text, "Meldung " + msgNr, MessageBoxButtons.YesNoCancel);
        }

        public static DialogResult GetMessageBox(int msgNr)
        {
            return GetMsg(msgNr);
        }
    }
}
