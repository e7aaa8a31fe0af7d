// Stand-in for the DevExpress WinForms grid (XtraGrid.GridControl), on a plain DataGridView: a
// column for each public property of the listed objects, the focused row's object, and export of
// the rows to Excel (NPOI), PDF (PDFsharp) and RTF (written here).
using System;
using System.Windows.Forms;
using DevExpress.Internal;

namespace DevExpress.XtraGrid
{
    public class GridControl : UserControl
    {
        private readonly DataGridView view = new DataGridView
        {
            Dock = DockStyle.Fill,
            ReadOnly = true,
            AllowUserToAddRows = false,
            AllowUserToDeleteRows = false,
            SelectionMode = DataGridViewSelectionMode.FullRowSelect,
            MultiSelect = false,
            AutoGenerateColumns = true,
            RowHeadersVisible = false,
            BackgroundColor = System.Drawing.SystemColors.Window,
        };
        private object dataSource;

        public GridControl()
        {
            Controls.Add(view);
            view.CellDoubleClick += (s, e) => { if (e.RowIndex >= 0) RowDoubleClick?.Invoke(this, EventArgs.Empty); };
            view.KeyDown += (s, e) =>
            {
                if (e.KeyCode == Keys.Enter && view.CurrentRow != null)
                {
                    e.Handled = true;
                    RowDoubleClick?.Invoke(this, EventArgs.Empty);
                }
            };
        }

        /// <summary>Raised when a row is double-clicked, or Enter is pressed on it.</summary>
        public event EventHandler RowDoubleClick;

        /// <summary>The list (an IList) whose objects are the rows.</summary>
        public object DataSource
        {
            get { return dataSource; }
            set { dataSource = value; view.DataSource = value; }
        }

        /// <summary>The rows shown, in order.</summary>
        public int RowCount { get { return view.Rows.Count; } }

        /// <summary>The object of the focused row, or null when there is none.</summary>
        public object GetFocusedRow()
        {
            return view.CurrentRow?.DataBoundItem;
        }

        /// <summary>Focuses the row of the given index.</summary>
        public void FocusRow(int index)
        {
            if (index >= 0 && index < view.Rows.Count) view.CurrentCell = view.Rows[index].Cells[0];
        }

        /// <summary>Reads the data source again (its objects may have changed).</summary>
        public void RefreshDataSource()
        {
            var list = dataSource;
            view.DataSource = null;
            view.DataSource = list;
        }

        public void ExportToXlsx(string path) { TableExport.ToExcel(TableData.From(dataSource), path, true); }

        public void ExportToXls(string path) { TableExport.ToExcel(TableData.From(dataSource), path, false); }

        public void ExportToPdf(string path) { TableExport.ToPdf(TableData.From(dataSource), path); }

        public void ExportToRtf(string path) { TableExport.ToRtf(TableData.From(dataSource), path); }
    }
}
