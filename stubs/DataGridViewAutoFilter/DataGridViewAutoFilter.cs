// SKELETON (contract only) - to be replaced by the stand-in implementation.
using System;
using System.Windows.Forms;

namespace DataGridViewAutoFilter
{
    public class DataGridViewAutoFilterTextBoxColumn : DataGridViewTextBoxColumn
    {
        public DataGridViewAutoFilterColumnHeaderCell.enumDateFilterLevel DateFilterLevel { get; set; }
        public int DropDownListBoxMaxLines { get; set; }
    }

    public class DataGridViewAutoFilterColumnHeaderCell : DataGridViewColumnHeaderCell
    {
        public enum enumDateFilterLevel { Year, YearMonth, Month, YearMonthDay, YearMonthDayTime }
        public static string GetFilterStatus(DataGridView dataGridView) { throw new NotImplementedException(); }
    }
}
