// A stand-in for the Silverlight runtime's XAML loading, not Silverlight itself: builds a view embedded
// in an assembly onto its component, with only what ListboxDemo's two views use.
using System.Collections;
using System.ComponentModel;
using System.Linq;
using System.Reflection;
using System.Windows.Controls;
using System.Xml.Linq;

namespace System.Windows
{
    internal static class Xaml
    {
        private static readonly XNamespace X = "http://schemas.microsoft.com/winfx/2006/xaml";

        /// <summary>Reads the view at "/Assembly;component/Path" from the component's assembly onto it.</summary>
        internal static void Load(object component, Uri uri)
        {
            string path = uri.OriginalString.Substring(uri.OriginalString.IndexOf(";component/") + ";component/".Length);
            using (var stream = component.GetType().Assembly.GetManifestResourceStream(path))
            {
                Build(component, XElement.Load(stream), component, null);
            }
        }

        /// <summary>Creates an element; owner holds the names and the event handlers, item the bound data.</summary>
        internal static object Create(XElement element, object owner, object item)
        {
            if (element.Name.LocalName == "DataTemplate")
            {
                return new DataTemplate { content = element.Elements().Single(), owner = owner };
            }
            return Build(Activator.CreateInstance(TypeOf(element.Name.LocalName)), element, owner, item);
        }

        private static Type TypeOf(string name)
        {
            return typeof(Xaml).Assembly.GetTypes().Single(type => type.Name == name);
        }

        private static object Build(object target, XElement element, object owner, object item)
        {
            foreach (XAttribute attribute in element.Attributes().Where(a => !a.IsNamespaceDeclaration && a.Name != X + "Class"))
            {
                string name = attribute.Name.LocalName;
                EventInfo targetEvent = target.GetType().GetEvent(name);
                if (attribute.Name == X + "Name")
                {
                    ((FrameworkElement)owner).names[attribute.Value] = target;
                }
                else if (name.Contains("."))
                {
                    // An attached property, such as Grid.Row.
                    string[] parts = name.Split('.');
                    var property = (DependencyProperty)TypeOf(parts[0]).GetField(parts[1] + "Property").GetValue(null);
                    ((DependencyObject)target).SetValue(property, int.Parse(attribute.Value));
                }
                else if (targetEvent != null)
                {
                    targetEvent.AddEventHandler(target, Delegate.CreateDelegate(targetEvent.EventHandlerType, owner, attribute.Value));
                }
                else
                {
                    Bind(target, target.GetType().GetProperty(name), item, attribute.Value);
                }
            }
            foreach (XElement child in element.Elements())
            {
                string[] parts = child.Name.LocalName.Split('.');
                if (parts.Length == 2)
                {
                    // A property element, such as Grid.RowDefinitions or ListBox.ItemTemplate.
                    PropertyInfo property = target.GetType().GetProperty(parts[1]);
                    var list = property.GetValue(target) as IList;
                    foreach (XElement value in child.Elements())
                    {
                        if (list != null)
                        {
                            list.Add(Create(value, owner, item));
                        }
                        else
                        {
                            property.SetValue(target, Create(value, owner, item));
                        }
                    }
                }
                else if (target is Grid)
                {
                    ((Grid)target).Children.Add((UIElement)Create(child, owner, item));
                }
                else
                {
                    ((ContentControl)target).Content = Create(child, owner, item);
                }
            }
            return target;
        }

        /// <summary>
        /// {Binding Path} or {Binding Path, Mode=TwoWay}: the property takes the item's value, and again each
        /// time the item raises PropertyChanged for it; with TwoWay, a change of IsChecked is written back.
        /// </summary>
        private static void Bind(object target, PropertyInfo property, object item, string binding)
        {
            string[] parts = binding.Trim('{', '}').Split(',');
            PropertyInfo source = item.GetType().GetProperty(parts[0].Substring("Binding ".Length).Trim());
            Action update = () => property.SetValue(target, source.GetValue(item));
            update();
            ((INotifyPropertyChanged)item).PropertyChanged += (sender, e) =>
            {
                if (e.PropertyName == source.Name)
                {
                    update();
                }
            };
            if (parts.Length > 1 && parts[1].Trim() == "Mode=TwoWay")
            {
                ((CheckBox)target).writeBack = () => source.SetValue(item, property.GetValue(target));
            }
        }
    }
}
