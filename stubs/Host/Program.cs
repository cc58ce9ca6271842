// A stand-in for the browser that hosts the Silverlight plug-in: starts ListboxDemo as the plug-in does,
// prints the page's list and summary, and clicks the rows whose numbers it reads from standard input.
using System;
using System.Windows;
using System.Windows.Controls;

public static class Program
{
    public static void Main()
    {
        var application = new ListboxDemo.App();
        Plugin.Start(application);
        var page = (FrameworkElement)application.RootVisual;
        var list = (ListBox)page.FindName("lstTemp");
        Print(page, list);
        string line;
        while ((line = Console.ReadLine()) != null)
        {
            Plugin.Click((CheckBox)list.Rows[int.Parse(line)]);
            Print(page, list);
        }
        Plugin.Exit(application);
    }

    private static void Print(FrameworkElement page, ListBox list)
    {
        for (int row = 0; row < list.Rows.Count; row++)
        {
            var checkBox = (CheckBox)list.Rows[row];
            Console.WriteLine("{0,2} [{1}] {2}", row, checkBox.IsChecked == true ? "x" : " ", checkBox.Content);
        }
        Console.WriteLine("Summary:");
        foreach (TextBlock text in ((Grid)((ScrollViewer)page.FindName("scrCriteriaSummaryTemp")).Content).Children)
        {
            Console.WriteLine("   " + text.Text);
        }
        Console.WriteLine();
    }
}
