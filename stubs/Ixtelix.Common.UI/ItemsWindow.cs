// Stand-in for the vendor's common UI library: the client and business-year lists of an ICommonManager.
using System;
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Data;
using System.Windows.Input;
using Ixtelix.Windows.Controls.Core;

namespace Ixtelix.Common.UI
{
    /// <summary>
    /// One list of the manager (clients or business years): add, delete, cancel and save entries, and make the
    /// selected entry the application's current one.
    /// </summary>
    public abstract class ItemsViewModel<T> : INotifyPropertyChanged where T : class
    {
        private T _selected;

        protected ItemsViewModel(ICommonManager manager, Func<T> addNew, Func<bool> save, Action<T> makeCurrent,
                                 Func<T, bool> delete, Action<T> cancel)
        {
            Manager = manager ?? throw new ArgumentNullException(nameof(manager));
            NewCommand = new RelayCommand(() => Selected = addNew());
            DeleteCommand = new RelayCommand(() => { if (delete(Selected)) save(); }, () => Selected != null);
            CancelCommand = new RelayCommand(() => cancel(Selected), () => Selected != null);
            SaveCommand = new RelayCommand(() => save());
            SelectCommand = new RelayCommand(() => makeCurrent(Selected), () => Selected != null);
        }

        /// <summary>The lists are bound through the manager, which reports their replacement.</summary>
        public ICommonManager Manager { get; }

        public T Selected
        {
            get => _selected;
            set
            {
                if (Equals(_selected, value)) return;
                _selected = value;
                PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(nameof(Selected)));
            }
        }

        public ICommand NewCommand { get; }
        public ICommand DeleteCommand { get; }
        public ICommand CancelCommand { get; }
        public ICommand SaveCommand { get; }
        public ICommand SelectCommand { get; }

        public event PropertyChangedEventHandler PropertyChanged;
    }

    public class ViewModelClient : ItemsViewModel<IClient>
    {
        public ViewModelClient(ICommonManager manager)
            : base(manager, manager.AddNewClient, manager.SaveClients, c => manager.SetClient(c.ClientId), c => c.Delete(), c => c.Cancel())
        {
            Selected = manager.CurrentClient;
        }
    }

    public class ViewModelBusinessYear : ItemsViewModel<IBusinessYear>
    {
        public ViewModelBusinessYear(ICommonManager manager)
            : base(manager, manager.AddNewBusinessYear, manager.SaveBusinessYears, y => manager.SetBusinessYear(y.YearId), y => y.Delete(), y => y.Cancel())
        {
            Selected = manager.CurrentBusinessYear;
        }
    }

    /// <summary>A grid of the manager's list (<c>Manager.&lt;itemsPath&gt;</c>) with the list view model's buttons.</summary>
    public abstract class ItemsWindow : Window
    {
        protected ItemsWindow(string title, string itemsPath, params (string Header, string Path, bool ReadOnly, string Format)[] columns)
        {
            Title = title;
            Width = 600;
            Height = 400;
            var grid = new DataGrid { AutoGenerateColumns = false, CanUserAddRows = false, CanUserDeleteRows = false };
            grid.SetBinding(ItemsControl.ItemsSourceProperty, "Manager." + itemsPath);
            grid.SetBinding(Selector.SelectedItemProperty, new Binding("Selected") { Mode = BindingMode.TwoWay });
            foreach (var c in columns)
                grid.Columns.Add(new DataGridTextColumn { Header = c.Header, Binding = new Binding(c.Path) { StringFormat = c.Format }, IsReadOnly = c.ReadOnly });
            var buttons = new StackPanel { Orientation = Orientation.Horizontal, HorizontalAlignment = HorizontalAlignment.Right };
            foreach (var b in new[] { ("NewCommand", "Neu"), ("DeleteCommand", "Löschen"), ("CancelCommand", "Rückgängig"), ("SaveCommand", "Speichern"), ("SelectCommand", "Auswählen") })
            {
                var button = new Button { Content = b.Item2, MinWidth = 80, Margin = new Thickness(5) };
                button.SetBinding(ButtonBase.CommandProperty, b.Item1);
                buttons.Children.Add(button);
            }
            var close = new Button { Content = "Schliessen", MinWidth = 80, Margin = new Thickness(5), IsCancel = true };
            close.Click += (s, e) => Close();
            buttons.Children.Add(close);
            DockPanel.SetDock(buttons, Dock.Bottom);
            Content = new DockPanel { Children = { buttons, grid } };
        }
    }

    public class WindowClient : ItemsWindow
    {
        public WindowClient() : base("Mandanten", nameof(ICommonManager.ClientsSrc),
            ("Nr.", nameof(IClient.ClientId), true, null), ("Name", nameof(IClient.ClientName), false, null), ("Zusatz", nameof(IClient.ClientTxt), false, null))
        {
        }
    }

    public class WindowBusinessYears : ItemsWindow
    {
        public WindowBusinessYears() : base("Geschäftsjahre", nameof(ICommonManager.BusinessYearsSrc),
            ("Nr.", nameof(IBusinessYear.YearId), true, null), ("Beginn", nameof(IBusinessYear.YearBeginning), false, "d"), ("Ende", nameof(IBusinessYear.YearEnding), false, "d"))
        {
        }
    }
}
