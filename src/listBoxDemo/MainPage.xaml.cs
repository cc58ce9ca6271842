/*
 * Shows a checkbox list of records headed by a select-all entry, and keeps a side grid of text
 * lines naming the chosen entries. The constructor fills the record collection and sets up the
 * empty grid. The checked and unchecked handlers then update the records' flags and rebuild the
 * grid's lines. Record 0 is the select-all entry, and a checkbox whose Tag converts to 0 is
 * treated as that one. Summary lines are matched to checkboxes by content text, not by ID.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Media;
using System.Windows.Media.Animation;
using System.Collections.ObjectModel;
namespace ListboxDemo
{
    public partial class MainPage : UserControl
    {
        private ObservableCollection<ListOfRecords> _objList;
        public ObservableCollection<ListOfRecords> objList
        {
            get { return _objList; }
            set { _objList = value; }
        }
        /// <summary>
        /// Set while the unchecked handler clears record 0 itself. A tag-0 uncheck that arrives
        /// meanwhile takes the rebuild path instead of deselecting everything. Every call to the
        /// unchecked handler leaves it false.
        /// </summary>
        private bool isMainChange = false;
        public MainPage()
        {
            InitializeComponent();
            _objList = new ObservableCollection<ListOfRecords>();
            ListOfRecords objTemp = new ListOfRecords();
            objTemp.ID = 0;
            objTemp.Content = "Select All";
            objTemp.IsSelected = false;
            objTemp.BrushObj = new SolidColorBrush(Colors.Blue);
            // The select-all record must stay at index 0, because both handlers reach it as
            // element 0.
            _objList.Add(objTemp);
            for (int i = 1; i <= 10; i++)
            {
                objTemp = new ListOfRecords();
                objTemp.ID = i;
                objTemp.Content = "Content : " + i.ToString();
                objTemp.IsSelected = false;
                objTemp.BrushObj = new SolidColorBrush(Colors.Black);
                _objList.Add(objTemp);
            }
            objList = _objList;
            lstTemp.ItemsSource = objList;
            // Fifteen fixed rows of height 25 leave room for all eleven records as summary lines.
            Grid sp = new Grid();
            for (int i = 0; i < 15; i++)
            {
                RowDefinition rol = new RowDefinition();
                rol.SetValue(FrameworkElement.NameProperty, i.ToString());
                rol.Height = new GridLength(25);
                sp.RowDefinitions.Add(rol);
            }
            scrCriteriaSummaryTemp.Content = sp;
            
        }

        private void CheckBox_Checked(object sender, RoutedEventArgs e)
        {
            bool IsSelectedAll = false;
            CheckBox objchk = sender as CheckBox;
            int vTag = Convert.ToInt32(objchk.Tag);
            int vSelectedCount = 0;
            if (vTag == 0)
            {
                IsSelectedAll = true;
                ((lstTemp.ItemsSource as ObservableCollection<ListOfRecords>).ToList()).ForEach(l1 => l1.IsSelected = true);
            }
            else
            {
                vSelectedCount = (lstTemp.ItemsSource as ObservableCollection<ListOfRecords>).ToList().Count(lst => lst.IsSelected);
                // The threshold is Items.Count minus 2, which is 9 with the 11 records built
                // above. It leaves out the select-all record and the box just checked. Reaching it
                // marks record 0 as well and shows only the Select All line.
                if (vSelectedCount == lstTemp.Items.Count - 2)
                {
                    (lstTemp.ItemsSource as ObservableCollection<ListOfRecords>)[0].IsSelected = true;
                    IsSelectedAll = true;
                }
            }

            Grid objgrid = scrCriteriaSummaryTemp.Content as Grid;
            // The summary is rebuilt from scratch on every check rather than appended to.
            objgrid.Children.Clear();
            if (IsSelectedAll)
            {
                TextBlock objtext = new TextBlock();
                objtext.Text = "Select All";
                objtext.SetValue(Grid.RowProperty, 0);
                objtext.SetValue(Grid.ColumnProperty, 0);
                objgrid.Children.Add(objtext);
            }
            else
            {
                int vrow = 0;
                foreach (object objTmp in lstTemp.ItemsSource)
                {
                    // The sender is matched by its content text as well as by IsSelected, so its
                    // line appears even if its record is not yet marked selected.
                    if ((objTmp as ListOfRecords).IsSelected || (objTmp as ListOfRecords).Content == objchk.Content.ToString())
                    {
                        TextBlock objtext = new TextBlock();
                        objtext.Text = (objTmp as ListOfRecords).Content.ToString();
                        objtext.SetValue(Grid.RowProperty, vrow);
                        objtext.SetValue(Grid.ColumnProperty, 0);
                        objgrid.Children.Add(objtext);
                        vrow = vrow + 1;
                    }
                }
            }
        }
        private void CheckBox_Unchecked(object sender, RoutedEventArgs e)
        {
            CheckBox objchk = sender as CheckBox;
            int vTag = Convert.ToInt32(objchk.Tag);
            Grid objgrid = scrCriteriaSummaryTemp.Content as Grid;
            // A user uncheck of select-all just empties the summary; the records themselves are
            // deselected after this branch.
            if (vTag == 0 && isMainChange == false)
            {
                objgrid.Children.Clear();
            }
            else
            {
                foreach (UIElement item in objgrid.Children)
                {
                    if (item is TextBlock)
                    {
                        if ((item as TextBlock).Text == objchk.Content.ToString())
                        {
                            objgrid.Children.Remove(item);
                            break;
                        }
                    }
                }
                // The flag is raised before record 0 is cleared. A tag-0 uncheck arriving while it
                // is set then rebuilds the list instead of deselecting every record.
                isMainChange = true;
                (lstTemp.ItemsSource as ObservableCollection<ListOfRecords>)[0].IsSelected = false;
                objgrid.Children.Clear();
                int vrow = 0;
                foreach (object objTmp in lstTemp.ItemsSource)
                {
                    // The sender's record is excluded by content, since it may still read as
                    // selected at this point.
                    if ((objTmp as ListOfRecords).IsSelected && (objTmp as ListOfRecords).Content != objchk.Content.ToString())
                    {
                        TextBlock objtext = new TextBlock();
                        objtext.Text = (objTmp as ListOfRecords).Content.ToString();
                        objtext.SetValue(Grid.RowProperty, vrow);
                        objtext.SetValue(Grid.ColumnProperty, 0);
                        objgrid.Children.Add(objtext);
                        vrow = vrow + 1;
                    }
                }
            }
            // Only a select-all uncheck with the flag clear deselects every record, including
            // record 0. Every other path resets the flag here.
            if (vTag == 0 && isMainChange == false)
            {
                (lstTemp.ItemsSource as ObservableCollection<ListOfRecords>).ToList().ForEach(l1 => l1.IsSelected = false);
            }
            else
            {
                isMainChange = false;
            }
        }
    }
}
