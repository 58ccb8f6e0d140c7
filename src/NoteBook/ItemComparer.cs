/*
 * Orders ListView rows by the text of one column, switching between text, numeric and date
 * comparison according to that column's Tag. Setting ColumnIndex picks the column and the
 * direction, and Compare reads both from that shared state, so the column must be set before the
 * list is sorted.
 */
using System;
using System.Collections.Generic;
using System.Collections;
using System.Windows.Forms;

namespace Notebook
{
    class ItemComparer : IComparer
    {
        private int columnIndex;
        /// <summary>
        /// Setting the column already in use flips the direction, and any other column starts
        /// ascending. For example, assigning 2 and then 2 again leaves column 2 sorted descending.
        /// </summary>
        public int ColumnIndex
        {
            set
            {
                if(columnIndex == value)
                {
                    sortAscending = !sortAscending;
                }
                else
                {
                    columnIndex = value;
                    sortAscending = true;
                }
            }
        }
        public bool sortAscending = true;

        public int Compare(Object x, Object y)
        {
            // A column index past the list's columns makes every pair compare equal, so the order
            // is left unchanged.
            if (((ListViewItem)x).ListView.Columns.Count <= columnIndex) return 0;
             string xText = "";
            // Rows with fewer subitems than the column index compare as empty text.
            if (((ListViewItem)x).SubItems.Count <= columnIndex)
            {
                xText = "";
            }
            else
            {
                xText = ((ListViewItem)x).SubItems[columnIndex].Text;
            }
            string yText = "";
            if (((ListViewItem)y).SubItems.Count <= columnIndex)
            {
                yText = "";
            }
            else
            {
                yText = ((ListViewItem)y).SubItems[columnIndex].Text;
            }
            string xTag = "";
            // A column with no Tag is treated as plain text ("s").
            if (((ListViewItem)y).ListView.Columns[columnIndex].Tag == null)
            {
                xTag = "s";
            }
            else
            {
                xTag = ((ListViewItem)y).ListView.Columns[columnIndex].Tag.ToString();
            }
            int compareResult = 0;
            compareResult = String.Compare(xText, yText) * (sortAscending ? 1 : -1);
            if ((xTag == "n") || (xTag == "N"))
            {
                double xVal, yVal;
                // Text that does not parse as a number counts as 0. Math.Sign keeps the result
                // between -1 and 1 however large the gap between the values.
                if (!double.TryParse(xText, out xVal)) xVal = 0;
                if (!double.TryParse(yText, out yVal)) yVal = 0;
                compareResult = Math.Sign(xVal - yVal) * (sortAscending ? 1 : -1);
            }
            if ((xTag == "d") || (xTag == "D"))
            {
                DateTime xVal, yVal;
                if (!DateTime.TryParse(xText, out xVal)) xVal = DateTime.MinValue;
                if (!DateTime.TryParse(yText, out yVal)) yVal = DateTime.MinValue;
                // When the two dates are equal, neither branch fires and the plain text comparison
                // from above stands.
                if (xVal > yVal) compareResult = (sortAscending ? 1 : -1);
                if (xVal < yVal) compareResult = -(sortAscending ? 1 : -1);
            }
            return compareResult;
        }
    }    
}
