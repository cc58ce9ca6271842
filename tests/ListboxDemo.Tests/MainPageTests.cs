using System;
using System.IO;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using Xunit;

namespace ListboxDemo.Tests
{
    /// <summary>The page as the plug-in starts it: row 0 is "Select All", rows 1 to 10 "Content : 1" to "Content : 10".</summary>
    public class MainPageTests
    {
        /// <summary>
        /// Constructing App also makes it Application.Current, which Plugin.Run reports exceptions
        /// to, so each test's own instance receives them.
        /// </summary>
        private readonly App application = new App();
        private readonly FrameworkElement page;

        public MainPageTests()
        {
            Plugin.Start(application);
            page = (FrameworkElement)application.RootVisual;
        }

        private CheckBox Row(int row)
        {
            return (CheckBox)((ListBox)page.FindName("lstTemp")).Rows[row];
        }

        private void Click(params int[] rows)
        {
            foreach (int row in rows)
            {
                Plugin.Click(Row(row));
            }
        }

        /// <summary>The ticks of rows 0 to 10, x for ticked and - for not.</summary>
        private string Ticks()
        {
            return string.Concat(Enumerable.Range(0, 11).Select(row => Row(row).IsChecked == true ? "x" : "-"));
        }

        private string Summary()
        {
            var summary = (Grid)((ScrollViewer)page.FindName("scrCriteriaSummaryTemp")).Content;
            return string.Join(", ", summary.Children.Select(text => ((TextBlock)text).Text));
        }

        [Fact]
        public void TickingRowsListsThemInListOrderAndUntickingOneTakesItOut()
        {
            Assert.Equal("Select All", Row(0).Content);
            Assert.Equal(Colors.Blue, ((SolidColorBrush)Row(0).Foreground).Color);
            Assert.Equal("Content : 10", Row(10).Content);
            Assert.Equal(Colors.Black, ((SolidColorBrush)Row(10).Foreground).Color);
            Assert.Equal("", Summary());

            Click(3, 1);
            Assert.Equal("-x-x-------", Ticks());
            Assert.Equal("Content : 1, Content : 3", Summary());

            Click(3);
            Assert.Equal("-x---------", Ticks());
            Assert.Equal("Content : 1", Summary());
        }

        [Fact]
        public void TickingTheLastRowTicksSelectAllAndUntickingOneListsTheOtherNine()
        {
            Click(1, 2, 3, 4, 5, 6, 7, 8, 9, 10);
            Assert.Equal("xxxxxxxxxxx", Ticks());
            Assert.Equal("Select All", Summary());

            Click(4);
            Assert.Equal("-xxx-xxxxxx", Ticks());
            Assert.Equal("Content : 1, Content : 2, Content : 3, Content : 5, Content : 6, Content : 7, Content : 8, Content : 9, Content : 10", Summary());
        }

        [Fact]
        public void SelectAllTicksEveryRowAndUntickingItUnticksEveryRow()
        {
            Click(2, 0);
            Assert.Equal("xxxxxxxxxxx", Ticks());
            Assert.Equal("Select All", Summary());

            Click(0);
            Assert.Equal("-----------", Ticks());
            Assert.Equal("", Summary());
        }

        [Fact]
        public void AnExceptionThatNothingHandlesIsMarkedHandledAndReportedToThePage()
        {
            bool handled = false;
            // Added after the application's construction, this handler runs last, so it sees
            // Handled as the earlier handlers left it.
            application.UnhandledException += (sender, e) => handled = e.Handled;
            // The message holds a backslash, double quotes, a CRLF and a bare LF, so the check
            // below shows how each is escaped before it reaches the script.
            Row(1).Checked += (sender, e) => { throw new InvalidOperationException("a\\b \"c\"\r\nd\ne"); };
            var script = new StringWriter();
            TextWriter error = Console.Error;
            // The stub's Eval writes the script to standard error, so redirecting it captures what
            // was sent to the page; the finally block restores the writer even if Click throws.
            Console.SetError(script);
            try
            {
                Click(1);
            }
            finally
            {
                Console.SetError(error);
            }

            Assert.True(handled);
            // Traced from the message: the backslash is doubled, the double quotes become single
            // quotes, and CRLF and LF each become \n.
            Assert.StartsWith("throw new Error(\"Unhandled Error in Silverlight Application a\\\\b 'c'\\nd\\ne", script.ToString());
        }
    }
}
