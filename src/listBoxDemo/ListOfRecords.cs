/*
 * Holds one list row: a numeric ID, display text, a brush and a selection flag. Only IsSelected
 * raises PropertyChanged, so bound views hear about selection changes alone; changes to ID,
 * Content or BrushObj are not announced.
 */
using System;
using System.ComponentModel;
using System.Windows.Media;

namespace ListboxDemo
{
    public class ListOfRecords : INotifyPropertyChanged
    {
        private int _ID;
        private string _Content;
        private bool _IsSelected = false;
        private Brush _BrushObj;
        public int ID
        {
            get { return _ID; }
            set { _ID = value; }
        }
        public string Content
        {
            get { return _Content; }
            set { _Content = value; }
        }
        public bool IsSelected
        {
            get { return _IsSelected; }
            set
            {
                _IsSelected = value;
                NotifyPropertyChanged("IsSelected");
            }
        }
        public Brush BrushObj
        {
            get { return _BrushObj; }
            set { _BrushObj = value; }
        }
        public event PropertyChangedEventHandler PropertyChanged;
        /// <summary>
        /// Raises PropertyChanged with the given property name; with no subscribers it does
        /// nothing.
        /// </summary>
        public void NotifyPropertyChanged(String propertyName)
        {
            if (null != PropertyChanged)
            {
                PropertyChanged(this, new PropertyChangedEventArgs(propertyName));
            }
        }
    }
}
