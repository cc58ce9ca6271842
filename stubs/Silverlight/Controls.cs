// A stand-in for the Silverlight runtime's controls, not Silverlight itself: only what ListboxDemo uses.
using System.Collections;
using System.Collections.Generic;
using System.Windows.Media;

namespace System.Windows.Controls
{
    public class ContentControl : FrameworkElement
    {
        public object Content { get; set; }
    }

    public class UserControl : ContentControl
    {
    }

    public class ScrollViewer : ContentControl
    {
    }

    public class TextBlock : FrameworkElement
    {
        public string Text { get; set; }
    }

    public class RowDefinition : DependencyObject
    {
        public GridLength Height { get; set; }
    }

    public class Grid : FrameworkElement
    {
        public static readonly DependencyProperty RowProperty = new DependencyProperty();
        public static readonly DependencyProperty ColumnProperty = new DependencyProperty();
        private readonly List<UIElement> children = new List<UIElement>();
        private readonly List<RowDefinition> rowDefinitions = new List<RowDefinition>();

        public List<UIElement> Children { get { return children; } }

        public List<RowDefinition> RowDefinitions { get { return rowDefinitions; } }
    }

    public class CheckBox : ContentControl
    {
        private bool? isChecked = false;

        /// <summary>Set by a TwoWay binding of IsChecked: writes the new value back to the item.</summary>
        internal Action writeBack;

        public event EventHandler<RoutedEventArgs> Checked;

        public event EventHandler<RoutedEventArgs> Unchecked;

        public Brush Foreground { get; set; }

        /// <summary>Raises Checked or Unchecked when the value really changes, then writes it back.</summary>
        public bool? IsChecked
        {
            get { return isChecked; }
            // A null value raises Unchecked in this stub, whereas Silverlight raises
            // Indeterminate.
            set
            {
                if (isChecked == value)
                {
                    return;
                }
                isChecked = value;
                (value == true ? Checked : Unchecked)?.Invoke(this, new RoutedEventArgs());
                writeBack?.Invoke();
            }
        }
    }

    public class ListBox : FrameworkElement
    {
        private readonly List<object> items = new List<object>();
        private readonly List<FrameworkElement> rows = new List<FrameworkElement>();
        private IEnumerable itemsSource;

        public DataTemplate ItemTemplate { get; set; }

        public List<object> Items { get { return items; } }

        /// <summary>The elements built from ItemTemplate, one for each item, as the plug-in shows them.</summary>
        public List<FrameworkElement> Rows { get { return rows; } }

        public IEnumerable ItemsSource
        {
            get { return itemsSource; }
            // The items are copied once here: unlike Silverlight, later changes to an observable
            // source don't update the rows, and a null source or a missing ItemTemplate throws.
            set
            {
                itemsSource = value;
                items.Clear();
                rows.Clear();
                foreach (object item in value)
                {
                    items.Add(item);
                    rows.Add(ItemTemplate.LoadContent(item));
                }
            }
        }
    }
}
