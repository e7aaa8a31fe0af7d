/*
 * Holds only a docked PrintControl and loads no document itself; the caller fills printControl1
 * before showing the form.
 */
using System;
using DevExpress.XtraEditors;
using DevExpress.XtraPrinting.Control;

namespace Valvitor.FiskalizacijaDEV.Explorer
{
    /// <summary>
    /// Print preview of the document that frmMain puts in printControl1's printing system.
    /// </summary>
    public class frmPrint : XtraForm
    {
        public PrintControl printControl1;

        public frmPrint()
        {
            InitializeComponent();
        }

        private void InitializeComponent()
        {
            this.printControl1 = new DevExpress.XtraPrinting.Control.PrintControl();
            this.SuspendLayout();
            // 
            // printControl1
            // 
            this.printControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.printControl1.Name = "printControl1";
            // 
            // frmPrint
            // 
            this.ClientSize = new System.Drawing.Size(900, 700);
            this.Controls.Add(this.printControl1);
            this.Name = "frmPrint";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Pregled ispisa";
            this.ResumeLayout(false);
        }
    }
}
