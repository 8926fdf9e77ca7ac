// Stand-in for the financial-accounting interface's connection manager control (code-behind) and its
// compaction option picker.
using System;
using System.Windows.Controls;

namespace Ixtelix.ThirdParty.PreInterface
{
    public partial class FibuConnectionManagerControl : UserControl
    {
        public FibuConnectionManagerControl()
        {
            InitializeComponent();
        }
    }

    /// <summary>Picks a VerdichtOption; only a pick by the user raises SelectedOptionChanged.</summary>
    public class VerdichtungControl : ComboBox
    {
        private bool _displaying;

        public event Action<VerdichtOption> SelectedOptionChanged;

        public VerdichtungControl()
        {
            ItemsSource = Enum.GetValues(typeof(VerdichtOption));
        }

        public void DisplaySelectedOption(VerdichtOption option)
        {
            _displaying = true;
            SelectedItem = option;
            _displaying = false;
        }

        protected override void OnSelectionChanged(SelectionChangedEventArgs e)
        {
            base.OnSelectionChanged(e);
            if (!_displaying && SelectedItem is VerdichtOption option) SelectedOptionChanged?.Invoke(option);
        }
    }
}
