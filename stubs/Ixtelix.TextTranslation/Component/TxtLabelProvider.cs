// Stand-in for the vendor's translation library: designer component that puts translated labels on controls.
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

namespace Ixtelix.TextTranslation.Component
{
    /// <summary>Key of one label in the catalogue.</summary>
    public class TxtLabelKey
    {
        public TxtLabelKey(int group, int index)
        {
            Group = group;
            Index = index;
        }

        public int Group { get; }
        public int Index { get; }
    }

    /// <summary>
    /// Replaces a control's Text (SetTxtLabel1) or a grid column's HeaderText (SetTxtLabel3) with the label
    /// of its key; the designer text is the fallback. Between BeginInit and EndInit the keys are collected
    /// and applied at EndInit, once the designer has set every text.
    /// </summary>
    public class TxtLabelProvider : System.ComponentModel.Component, ISupportInitialize
    {
        private readonly List<KeyValuePair<object, TxtLabelKey>> _pending = new List<KeyValuePair<object, TxtLabelKey>>();
        private bool _initializing;

        public short ProductNumber { get; set; }

        public void SetTxtLabel1(Control target, TxtLabelKey key) => Set(target, key);

        public void SetTxtLabel3(DataGridViewColumn target, TxtLabelKey key) => Set(target, key);

        public void BeginInit() => _initializing = true;

        public void EndInit()
        {
            _initializing = false;
            foreach (var p in _pending) Apply(p.Key, p.Value);
            _pending.Clear();
        }

        private void Set(object target, TxtLabelKey key)
        {
            if (target == null || key == null) return;
            if (_initializing) _pending.Add(new KeyValuePair<object, TxtLabelKey>(target, key));
            else Apply(target, key);
        }

        private static void Apply(object target, TxtLabelKey key)
        {
            if (target is Control control)
                control.Text = GetLabelsMessages.GetLabel(key.Group, key.Index, control.Text);
            else if (target is DataGridViewColumn column)
                column.HeaderText = GetLabelsMessages.GetLabel(key.Group, key.Index, column.HeaderText);
        }
    }
}
