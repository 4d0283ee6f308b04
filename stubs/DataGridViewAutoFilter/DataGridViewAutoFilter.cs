// Stand-in for the outside DataGridViewAutoFilter library, which no package registry serves.
// Written from DORRINOR's callers only (Main, frmLogViewer): a text box column whose header
// gives a drop-down list of the column's values that filters the grid's bound list.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Globalization;
using System.Reflection;
using System.Windows.Forms;

namespace DataGridViewAutoFilter
{
    public class DataGridViewAutoFilterTextBoxColumn : DataGridViewTextBoxColumn
    {
        private DataGridView hooked;

        public DataGridViewAutoFilterTextBoxColumn()
        {
            HeaderCell = new DataGridViewAutoFilterColumnHeaderCell();
        }

        public DataGridViewAutoFilterColumnHeaderCell.enumDateFilterLevel DateFilterLevel { get; set; } =
            DataGridViewAutoFilterColumnHeaderCell.enumDateFilterLevel.YearMonthDayTime;

        public int DropDownListBoxMaxLines { get; set; } = 20;

        // Header clicks come through the grid's event: Mono's grid does not pass them to the header cell.
        protected override void OnDataGridViewChanged()
        {
            base.OnDataGridViewChanged();
            if (hooked != null) hooked.ColumnHeaderMouseClick -= HeaderClicked;
            hooked = DataGridView;
            if (hooked != null) hooked.ColumnHeaderMouseClick += HeaderClicked;
        }

        private void HeaderClicked(object sender, DataGridViewCellMouseEventArgs e)
        {
            var cell = HeaderCell as DataGridViewAutoFilterColumnHeaderCell;
            if (sender == DataGridView && e.ColumnIndex == Index && e.Button == MouseButtons.Left && cell != null
                && e.X >= Width - DataGridViewAutoFilterColumnHeaderCell.ButtonWidth - 2)
                cell.ShowDropDownList();
        }
    }

    public class DataGridViewAutoFilterColumnHeaderCell : DataGridViewColumnHeaderCell
    {
        // Date parts the drop-down list groups dates by; the finest part named sets the grouping
        // (the designer may store a combination with no name, such as 30).
        [Flags]
        public enum enumDateFilterLevel { Year = 1, YearMonth = 3, Month = 2, YearMonthDay = 7, YearMonthDayTime = 15 }

        private const int MonthPart = 2, DayPart = 4, TimePart = 8;
        internal const int ButtonWidth = 16;
        private const string AllText = "(All)";

        // This column's part of the list's filter, null when the column is not filtered.
        private string filter;
        private string filterText;

        public DataGridViewAutoFilterColumnHeaderCell()
        {
            Style.Padding = new Padding(0, 0, ButtonWidth + 2, 0);
        }

        // "" when the grid's bound list is not filtered, else "<rows shown> <rows in all>".
        public static string GetFilterStatus(DataGridView dataGridView)
        {
            // When the list is filtered, this stub returns only the two counts joined by a space,
            // unlike the library, which returns a sentence such as "3 of 10 records found".
            var list = dataGridView.DataSource as IBindingListView;
            if (list == null || string.IsNullOrEmpty(list.Filter)) return "";
            DataView view = ViewOf(list);
            int total = view != null ? new DataView(view.Table, "", "", view.RowStateFilter).Count : list.Count;
            return list.Count + " " + total;
        }

        protected override void Paint(Graphics graphics, Rectangle clipBounds, Rectangle cellBounds, int rowIndex,
            DataGridViewElementStates dataGridViewElementState, object value, object formattedValue, string errorText,
            DataGridViewCellStyle cellStyle, DataGridViewAdvancedBorderStyle advancedBorderStyle, DataGridViewPaintParts paintParts)
        {
            base.Paint(graphics, clipBounds, cellBounds, rowIndex, dataGridViewElementState, value, formattedValue,
                errorText, cellStyle, advancedBorderStyle, paintParts);
            int size = Math.Min(ButtonWidth, cellBounds.Height - 4);
            if (size > 0)
                ControlPaint.DrawComboButton(graphics, new Rectangle(cellBounds.Right - size - 2,
                    cellBounds.Top + (cellBounds.Height - size) / 2, size, size), ButtonState.Normal);
        }

        private static DataView ViewOf(IBindingListView list)
        {
            var source = list as BindingSource;
            return (source != null ? source.List : list) as DataView;
        }

        private sealed class Entry
        {
            public string Text, Filter;
            public object Key;
            public override string ToString() { return Text; }
        }

        // Shows the column's values (those the other columns' filters leave) under the header.
        internal void ShowDropDownList()
        {
            DataGridView grid = DataGridView;
            var column = OwningColumn as DataGridViewAutoFilterTextBoxColumn;
            var list = grid.DataSource as IBindingListView;
            DataView view = list == null ? null : ViewOf(list);
            if (column == null || view == null || !view.Table.Columns.Contains(column.DataPropertyName)) return;

            DataColumn data = view.Table.Columns[column.DataPropertyName];
            string name = "[" + data.ColumnName.Replace("\\", "\\\\").Replace("]", "\\]") + "]";
            var entries = new Dictionary<string, Entry>();
            foreach (DataRow row in view.Table.Select(CombinedFilter(grid, this), "", view.RowStateFilter))
            {
                object v = row[data];
                // Null cells are skipped here, so the list never offers entries for empty or
                // non-empty cells, unlike the library, which adds "(Blanks)" and "(NonBlanks)"
                // entries when a column holds both empty and filled cells.
                if (v == DBNull.Value) continue;
                Entry entry = v is DateTime ? DateEntry(name, (DateTime)v, column.DateFilterLevel) : new Entry
                {
                    Text = v.ToString(), Key = v,
                    Filter = name + " = '" + Convert.ToString(v, CultureInfo.InvariantCulture).Replace("'", "''") + "'"
                };
                entries[entry.Text] = entry;
            }
            var sorted = new List<Entry>(entries.Values);
            sorted.Sort((a, b) => Comparer.Default.Compare(a.Key, b.Key));

            var box = new ListBox { IntegralHeight = false };
            box.Items.Add(AllText);
            foreach (Entry entry in sorted) box.Items.Add(entry);
            box.SelectedIndex = filterText != null && entries.ContainsKey(filterText)
                ? box.Items.IndexOf(entries[filterText]) : 0;
            Rectangle header = grid.GetCellDisplayRectangle(ColumnIndex, -1, false);
            int lines = Math.Max(1, Math.Min(box.Items.Count, column.DropDownListBoxMaxLines));
            box.SetBounds(header.Left, header.Bottom, Math.Max(header.Width, 120), lines * box.ItemHeight + 4);

            bool closed = false;
            Action close = () =>
            {
                if (closed) return;
                closed = true;
                grid.Controls.Remove(box);
                box.Dispose();
                grid.Focus();
            };
            Action choose = () =>
            {
                var entry = box.SelectedItem as Entry;
                close();
                filter = entry == null ? null : entry.Filter;
                filterText = entry == null ? null : entry.Text;
                ApplyFilter(grid, list);
            };
            box.Click += (s, e) => choose();
            box.KeyDown += (s, e) =>
            {
                if (e.KeyCode == Keys.Enter) choose();
                else if (e.KeyCode == Keys.Escape) close();
            };
            box.LostFocus += (s, e) => close();
            grid.Controls.Add(box);
            box.BringToFront();
            box.Focus();
        }

        // A date range from the value's start at the column's level up to the next one.
        private static Entry DateEntry(string name, DateTime v, enumDateFilterLevel level)
        {
            DateTime start, end;
            string format;
            if (((int)level & TimePart) != 0)
            {
                start = new DateTime(v.Year, v.Month, v.Day, v.Hour, v.Minute, v.Second);
                end = start.AddSeconds(1);
                format = "yyyy-MM-dd HH:mm:ss";
            }
            else if (((int)level & DayPart) != 0)
            {
                start = v.Date;
                end = start.AddDays(1);
                format = "yyyy-MM-dd";
            }
            else if (((int)level & MonthPart) != 0)
            {
                start = new DateTime(v.Year, v.Month, 1);
                end = start.AddMonths(1);
                format = "yyyy-MM";
            }
            else
            {
                start = new DateTime(v.Year, 1, 1);
                end = start.AddYears(1);
                format = "yyyy";
            }
            const string literal = "'#'MM'/'dd'/'yyyy HH':'mm':'ss'#'";
            return new Entry
            {
                Text = start.ToString(format, CultureInfo.InvariantCulture), Key = start,
                Filter = name + " >= " + start.ToString(literal, CultureInfo.InvariantCulture) + " AND " + name + " < "
                    + end.ToString(literal, CultureInfo.InvariantCulture)
            };
        }

        // The filters of the grid's auto-filter columns joined with AND, leaving out one cell's.
        private static string CombinedFilter(DataGridView grid, DataGridViewAutoFilterColumnHeaderCell except)
        {
            var parts = new List<string>();
            foreach (DataGridViewColumn column in grid.Columns)
            {
                var cell = column.HeaderCell as DataGridViewAutoFilterColumnHeaderCell;
                if (cell != null && cell != except && cell.filter != null) parts.Add("(" + cell.filter + ")");
            }
            return string.Join(" AND ", parts.ToArray());
        }

        // Sets the list's filter; the grid then raises DataBindingComplete, which Mono's grid does not do
        // on a list reset by itself, so it is raised here when the grid did not.
        private static void ApplyFilter(DataGridView grid, IBindingListView list)
        {
            string all = CombinedFilter(grid, null);
            bool raised = false;
            DataGridViewBindingCompleteEventHandler seen = (s, e) => raised = true;
            grid.DataBindingComplete += seen;
            if (all.Length == 0) list.RemoveFilter();
            else list.Filter = all;
            grid.DataBindingComplete -= seen;
            if (!raised)
                typeof(DataGridView).GetMethod("OnDataBindingComplete", BindingFlags.NonPublic | BindingFlags.Instance)
                    .Invoke(grid, new object[] { new DataGridViewBindingCompleteEventArgs(ListChangedType.Reset) });
        }
    }
}
