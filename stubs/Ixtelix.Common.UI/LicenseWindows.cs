// Stand-in for the vendor's common UI library: the licence windows over the licence reader and check manager.
// They only show and choose among what the licence stand-ins report; nothing here activates a module.
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Data;
using System.Windows.Input;
using Ixtelix.LicReader;
using Ixtelix.Windows.Controls.Core;

namespace Ixtelix.LicenseCheckManager
{
    public enum ActivatedLicensesDialogResult
    {
        Cancel = 0,
        Ok = 1
    }

    /// <summary>
    /// The modules the licence lets this device use, and the one chosen. Choosing needs a check manager (it holds
    /// the activation) and, in a view-only licence, admin mode. Closing without OK leaves DialogResult Cancel.
    /// </summary>
    public class ActivatedLicensesViewModel : INotifyPropertyChanged
    {
        private readonly LicCheckManager _licCheckManager;
        private LicensedModule _selectedModule;

        public ActivatedLicensesViewModel(List<LicensedModule> activableModules, LicCheckManager licCheckManager,
                                          LicReaderManager licReaderManager, bool adminMode, bool isViewOnly, bool autoSelect)
        {
            _licCheckManager = licCheckManager;
            Modules = activableModules ?? new List<LicensedModule>();
            LicReaderManager = licReaderManager;
            AdminMode = adminMode;
            IsViewOnly = isViewOnly;
            SelectedModule = licCheckManager?.ActivatedModule ?? (autoSelect && Modules.Count == 1 ? Modules[0] : null);
            OkCommand = new RelayCommand<Window>(w => Close(w, ActivatedLicensesDialogResult.Ok),
                                                 w => SelectedModule != null && _licCheckManager != null && (AdminMode || !IsViewOnly));
            CancelCommand = new RelayCommand<Window>(w => Close(w, ActivatedLicensesDialogResult.Cancel));
        }

        public List<LicensedModule> Modules { get; }
        public LicReaderManager LicReaderManager { get; }
        public bool AdminMode { get; }
        public bool IsViewOnly { get; }
        public ActivatedLicensesDialogResult DialogResult { get; private set; } = ActivatedLicensesDialogResult.Cancel;

        public LicensedModule SelectedModule
        {
            get => _selectedModule;
            set
            {
                _selectedModule = value;
                PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(nameof(SelectedModule)));
            }
        }

        public ICommand OkCommand { get; }
        public ICommand CancelCommand { get; }

        private void Close(Window win, ActivatedLicensesDialogResult result)
        {
            DialogResult = result;
            win?.Close();
        }

        public event PropertyChangedEventHandler PropertyChanged;
    }

    public class ActivatedLicensesWindow : Window
    {
        public ActivatedLicensesWindow()
        {
            Title = "Aktivierte Module";
            Width = 400;
            Height = 300;
            var list = new ListBox { DisplayMemberPath = nameof(LicensedModule.CodeOnly) };
            list.SetBinding(ItemsControl.ItemsSourceProperty, nameof(ActivatedLicensesViewModel.Modules));
            list.SetBinding(Selector.SelectedItemProperty, new Binding(nameof(ActivatedLicensesViewModel.SelectedModule)) { Mode = BindingMode.TwoWay });
            var buttons = new StackPanel { Orientation = Orientation.Horizontal, HorizontalAlignment = HorizontalAlignment.Right };
            foreach (var (command, caption) in new[] { (nameof(ActivatedLicensesViewModel.OkCommand), "OK"), (nameof(ActivatedLicensesViewModel.CancelCommand), "Abbrechen") })
            {
                var button = new Button { Content = caption, MinWidth = 80, Margin = new Thickness(5), CommandParameter = this };
                button.SetBinding(ButtonBase.CommandProperty, command);
                buttons.Children.Add(button);
            }
            DockPanel.SetDock(buttons, Dock.Bottom);
            Content = new DockPanel { Children = { buttons, list } };
        }
    }
}

namespace Ixtelix.LicReader
{
    /// <summary>Shows the licence reader it is given as DataContext: execution mode, licence and valid modules.</summary>
    public class LicenseDetailsWindow : Window
    {
        public LicenseDetailsWindow()
        {
            Title = "Lizenzinformationen";
            Width = 400;
            Height = 300;
            var panel = new StackPanel { Margin = new Thickness(5) };
            foreach (var (label, path) in new[] { ("Modus", nameof(LicReaderManager.ExecutionMode)),
                                                  ("Demoversion", "License.IsDemoVersion"), ("Kunde", "License.FullCustomerName") })
            {
                var line = new TextBlock();
                line.SetBinding(TextBlock.TextProperty, new Binding(path) { StringFormat = label + ": {0}" });
                panel.Children.Add(line);
            }
            var modules = new ListBox { DisplayMemberPath = nameof(LicensedModule.CodeOnly) };
            modules.SetBinding(ItemsControl.ItemsSourceProperty, nameof(LicReaderManager.ValidModules));
            DockPanel.SetDock(panel, Dock.Top);
            Content = new DockPanel { Children = { panel, modules } };
        }
    }
}
