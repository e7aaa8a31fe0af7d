using System;
using System.Collections;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using DevExpress.XtraGrid;
using Valvitor.FiskalizacijaDEV.Explorer.Classes;

namespace Valvitor.FiskalizacijaDEV.Explorer
{
    /// <summary>
    /// The tab frmMain opens for one kind of file: a grid with a row per file. A double-click on a
    /// row opens the view dialog of its kind.
    /// </summary>
    public class FormMDI : XtraForm
    {
        public GridControl gridData;

        public FormMDI()
        {
            InitializeComponent();
        }

        public void LoadDataSource(IList list)
        {
            gridData.DataSource = list;
        }

        /// <summary>
        /// The object of the focused row, or null when there is none.
        /// </summary>
        public object GetCurrentSelectedObject()
        {
            return gridData.GetFocusedRow();
        }

        public void RefreshGridView()
        {
            gridData.RefreshDataSource();
        }

        private void gridData_RowDoubleClick(object sender, EventArgs e)
        {
            object obj = GetCurrentSelectedObject();
            Form frm = null;

            // A premises response has no view dialog, so its rows open nothing.
            if (obj is RacunZahtjev)
                frm = new frmViewRacunZahtjev((RacunZahtjev)obj);
            else if (obj is RacunZahtjevWithSignature)
                frm = new frmViewRacunZahtjevWithSignature((RacunZahtjevWithSignature)obj);
            else if (obj is RacunOdgovor)
                frm = new frmViewRacunOdgovor((RacunOdgovor)obj);
            else if (obj is PoslovniProstorZahtjev)
                frm = new frmViewPoslovniProstorZahtjev((PoslovniProstorZahtjev)obj);
            else if (obj is PoslovniProstorZahtjevWithSignature)
                frm = new frmViewPoslovniProstorZahtjevWithSignature((PoslovniProstorZahtjevWithSignature)obj);

            if (frm != null)
            {
                using (frm)
                {
                    frm.ShowDialog();
                }
            }
        }

        private void InitializeComponent()
        {
            this.gridData = new DevExpress.XtraGrid.GridControl();
            this.SuspendLayout();
            // 
            // gridData
            // 
            this.gridData.Dock = System.Windows.Forms.DockStyle.Fill;
            this.gridData.Name = "gridData";
            this.gridData.RowDoubleClick += new System.EventHandler(this.gridData_RowDoubleClick);
            // 
            // FormMDI
            // 
            this.ClientSize = new System.Drawing.Size(800, 500);
            this.Controls.Add(this.gridData);
            this.Name = "FormMDI";
            this.ResumeLayout(false);
        }
    }
}
