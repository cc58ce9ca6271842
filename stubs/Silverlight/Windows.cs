// A stand-in for the Silverlight runtime, not Silverlight itself: only the types and members that
// ListboxDemo's code and views use, doing their work so that the page's own code runs here.
using System.Collections.Generic;
using System.Xml.Linq;

namespace System.Windows
{
    public class DependencyProperty
    {
    }

    public class DependencyObject
    {
        private readonly Dictionary<DependencyProperty, object> values = new Dictionary<DependencyProperty, object>();

        public void SetValue(DependencyProperty property, object value)
        {
            values[property] = value;
        }

        /// <summary>
        /// A property never set gives null here, whereas Silverlight gives the property's default
        /// value, such as 0 for Grid.Row.
        /// </summary>
        public object GetValue(DependencyProperty property)
        {
            object value;
            return values.TryGetValue(property, out value) ? value : null;
        }
    }

    public class UIElement : DependencyObject
    {
    }

    public class FrameworkElement : UIElement
    {
        public static readonly DependencyProperty NameProperty = new DependencyProperty();

        /// <summary>The elements named with x:Name in the view loaded onto this element.</summary>
        internal readonly Dictionary<string, object> names = new Dictionary<string, object>();

        public object Tag { get; set; }

        public object FindName(string name)
        {
            object element;
            return names.TryGetValue(name, out element) ? element : null;
        }
    }

    public struct GridLength
    {
        public readonly double Value;

        public GridLength(double pixels)
        {
            Value = pixels;
        }
    }

    public class RoutedEventArgs : EventArgs
    {
    }

    public class StartupEventArgs : EventArgs
    {
    }

    public class ApplicationUnhandledExceptionEventArgs : EventArgs
    {
        public ApplicationUnhandledExceptionEventArgs(Exception exception)
        {
            ExceptionObject = exception;
        }

        public Exception ExceptionObject { get; private set; }

        public bool Handled { get; set; }
    }

    public class DataTemplate
    {
        internal XElement content;
        internal object owner;

        /// <summary>Builds the template's element for one item, bound to it.</summary>
        internal FrameworkElement LoadContent(object item)
        {
            return (FrameworkElement)Xaml.Create(content, owner, item);
        }
    }

    public class Application
    {
        public Application()
        {
            Current = this;
        }

        public static Application Current { get; private set; }

        public UIElement RootVisual { get; set; }

        public event EventHandler<StartupEventArgs> Startup;

        public event EventHandler Exit;

        public event EventHandler<ApplicationUnhandledExceptionEventArgs> UnhandledException;

        public static void LoadComponent(object component, Uri resourceLocator)
        {
            Xaml.Load(component, resourceLocator);
        }

        internal void OnStartup()
        {
            Startup?.Invoke(this, new StartupEventArgs());
        }

        internal void OnExit()
        {
            Exit?.Invoke(this, EventArgs.Empty);
        }

        /// <summary>Returns whether a handler of UnhandledException marked the exception handled.</summary>
        internal bool OnUnhandledException(Exception exception)
        {
            var args = new ApplicationUnhandledExceptionEventArgs(exception);
            UnhandledException?.Invoke(this, args);
            return args.Handled;
        }
    }

    public class Deployment : DependencyObject
    {
        private static readonly Deployment current = new Deployment();
        private readonly Dispatcher dispatcher = new Dispatcher();

        public static Deployment Current { get { return current; } }

        public Dispatcher Dispatcher { get { return dispatcher; } }
    }

    public class Dispatcher
    {
        private readonly Queue<Action> queued = new Queue<Action>();

        /// <summary>
        /// Unlike Silverlight's, this returns no DispatcherOperation, and queued actions run only
        /// when Plugin.Run drains the queue after a start or a click, not after Exit.
        /// </summary>
        public void BeginInvoke(Action action)
        {
            queued.Enqueue(action);
        }

        internal void RunQueued()
        {
            while (queued.Count > 0)
            {
                queued.Dequeue()();
            }
        }
    }
}

namespace System.Windows.Browser
{
    public static class HtmlPage
    {
        private static readonly HtmlWindow window = new HtmlWindow();

        public static HtmlWindow Window { get { return window; } }
    }

    public class HtmlWindow
    {
        /// <summary>The page's script: the code it is given is written to standard error.</summary>
        public object Eval(string code)
        {
            Console.Error.WriteLine(code);
            // Always null here, whereas Silverlight returns the script's result.
            return null;
        }
    }
}

namespace System.Windows.Media
{
    public struct Color
    {
        public byte A, R, G, B;
    }

    public static class Colors
    {
        public static Color Black { get { return new Color { A = 255 }; } }

        public static Color Blue { get { return new Color { A = 255, B = 255 }; } }
    }

    public class Brush
    {
    }

    public class SolidColorBrush : Brush
    {
        public SolidColorBrush(Color color)
        {
            Color = color;
        }

        public Color Color { get; private set; }
    }
}

// Only so that the files' using lines compile.
namespace System.Windows.Ink
{
    public class Stroke
    {
    }
}

namespace System.Windows.Media.Animation
{
    public class Storyboard
    {
    }
}
