/*
 * Loads XML message files, picked one by one or as a whole folder, and shows each message kind in
 * its own tabbed child grid window. A ribbon click leads to ProcessFilesName, which starts the
 * background worker. DoWork parses each file with BusinessClass.Process, sorts the results by
 * runtime type into six lists, and hands each list back to the UI thread through
 * CreateMDIGridForm. When the worker finishes, the progress bar is hidden and any load that was
 * queued meanwhile is started. currentFolder, currentFileNames and isOpenedFile record what was
 * loaded last, so Refresh can repeat it; print, export and the calculator all act on the active
 * child window.
 */
using Valvitor.FiskalizacijaDEV.Explorer.AppSys.Classes;
using Valvitor.FiskalizacijaDEV.Explorer.Classes;
using Valvitor.FiskalizacijaDEV.Explorer.Properties;
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Data;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using System.IO;
using DevExpress.XtraPrinting;
using DevExpress.XtraBars.Ribbon;
using DevExpress.XtraTabbedMdi;
using DevExpress.Internal;

namespace Valvitor.FiskalizacijaDEV.Explorer
{
    public partial class frmMain : RibbonForm
    {
        /// <summary>
        /// Its signature matches CreateMDIGridForm, so the worker thread can pass that method to
        /// Invoke with an object array holding the list and the window name.
        /// </summary>
        public delegate void CallBack(System.Collections.IList dataSource, string name);

        /// <summary>
        /// Only one instance is used for every load. IsBusy on it decides whether a new request
        /// starts now or waits in pendingFileArray.
        /// </summary>
        private BackgroundWorker _worker = new BackgroundWorker();

        /// <summary>
        /// Holds the files loaded last, whether they were picked in the dialog or listed from a
        /// folder; Refresh reuses it only in file mode.
        /// </summary>
        private string[] currentFileNames;
        /// <summary>
        /// Holds at most one waiting request: a second request made while the worker runs replaces
        /// the first.
        /// </summary>
        private string[] pendingFileArray;
        private string currentFolder;

        /// <summary>
        /// True after files are opened through the dialog and false after a folder is opened;
        /// Refresh uses it to choose between re-reading the same list and listing the folder again.
        /// </summary>
        private bool isOpenedFile = false;

        /// <summary>
        /// Shows MDI children as tabs; it needs MdiParent set to this form before any child is
        /// shown.
        /// </summary>
        private XtraTabbedMdiManager xtraTabbedMdiManager1 = new XtraTabbedMdiManager();

        public frmMain()
        {
            InitializeComponent();

            xtraTabbedMdiManager1.MdiParent = this;

            this.Load += new EventHandler(frmMain_Load);

            hleShowAd.Click += new EventHandler(hleShowAd_Click);

            // Progress reporting must be switched on, or ReportProgress in DoWork throws.
            _worker.WorkerReportsProgress = true;
            _worker.DoWork += new DoWorkEventHandler(DoWork);
            _worker.ProgressChanged += new ProgressChangedEventHandler(WorkerProgressChanged);
            _worker.RunWorkerCompleted += new RunWorkerCompletedEventHandler(WorkerRunWorkerCompleted);

            updateController1.CheckForUpdateCompleted += new Kjs.AppLife.Update.Controller.CheckForUpdateCompletedEventHandler(updateController1_CheckForUpdateCompleted);
            updateController1.UpdateStarting += new Kjs.AppLife.Update.Controller.UpdateStartingEventHandler(updateController1_UpdateStarting);
        }

        private void hleShowAd_Click(object sender, EventArgs e)
        {
            HelperClass.StartIE("http://www.project.example");
        }

        /// <summary>
        /// Detaches the tab manager and drops the references to it and to the worker while the
        /// update starts.
        /// </summary>
        void updateController1_UpdateStarting(object sender, Kjs.AppLife.Update.Controller.UpdateStartingEventArgs e)
        {
            xtraTabbedMdiManager1.MdiParent = null;
            xtraTabbedMdiManager1 = null;
            _worker = null;
        }

        /// <summary>
        /// Runs on a worker thread, so it touches no controls directly. A null result from Process,
        /// or a type that matches none of the six names, is skipped, but it still counts toward
        /// progress.
        /// </summary>
        private void DoWork(object sender, DoWorkEventArgs e)
        {
            BackgroundWorker worker = sender as BackgroundWorker;

            var files = (string[])e.Argument;

            List<RacunZahtjev> lstRacunZahtjev = new List<RacunZahtjev>();
            List<RacunZahtjevWithSignature> lstRacunZahtjevWithSignature = new List<RacunZahtjevWithSignature>();
            List<RacunOdgovor> lstRacunOdgovor = new List<RacunOdgovor>();

            List<PoslovniProstorZahtjev> lstPoslovniProstorZahtjev = new List<PoslovniProstorZahtjev>();
            List<PoslovniProstorZahtjevWithSignature> lstPoslovniProstorZahtjevWithSignature = new List<PoslovniProstorZahtjevWithSignature>();
            List<PoslovniProstorOdgovor> lstPoslovniProstorOdgovor = new List<PoslovniProstorOdgovor>();

            for (int i = 0; i < files.Length; i++)
            {
                string fileName = files[i];
                var message = Classes.BusinessClass.Process(fileName);

                if (message != null)
                {
                    // Matches on the exact runtime type name, so a subclass of any of these types
                    // would fall through and be dropped.
                    switch (message.GetType().Name)
                    {
                        case "RacunZahtjev":
                            lstRacunZahtjev.Add((RacunZahtjev)message);
                            break;
                        case "RacunZahtjevWithSignature":
                            lstRacunZahtjevWithSignature.Add((RacunZahtjevWithSignature)message);
                            break;
                        case "RacunOdgovor":
                            lstRacunOdgovor.Add((RacunOdgovor)message);
                            break;
                        case "PoslovniProstorZahtjev":
                            lstPoslovniProstorZahtjev.Add((PoslovniProstorZahtjev)message);
                            break;
                        case "PoslovniProstorZahtjevWithSignature":
                            lstPoslovniProstorZahtjevWithSignature.Add((PoslovniProstorZahtjevWithSignature)message);
                            break;
                        case "PoslovniProstorOdgovor":
                            lstPoslovniProstorOdgovor.Add((PoslovniProstorOdgovor)message);
                            break;
                    }

                }

                // Reports the zero-based index of the file just handled: with four files, Maximum
                // is 4 and the reports run from 0 to 3.
                worker.ReportProgress(i);
            }

            // Invoke blocks until the UI thread has built or updated the window, so the six
            // windows are handled one at a time, in this order. An empty list closes any window
            // left over from an earlier load.
            this.Invoke(new CallBack(CreateMDIGridForm), new object[] { lstRacunZahtjev, Resources.RacunZahtjev });

            this.Invoke(new CallBack(CreateMDIGridForm), new object[] { lstRacunZahtjevWithSignature, Resources.RacunZahtjevWithSignature });

            this.Invoke(new CallBack(CreateMDIGridForm), new object[] { lstRacunOdgovor, Resources.RacunOdgovor });

            this.Invoke(new CallBack(CreateMDIGridForm), new object[] { lstPoslovniProstorZahtjev, Resources.PoslovniProstorZahtjev });

            this.Invoke(new CallBack(CreateMDIGridForm), new object[] { lstPoslovniProstorZahtjevWithSignature, Resources.PoslovniProstorZahtjevWithSignature });

            this.Invoke(new CallBack(CreateMDIGridForm), new object[] { lstPoslovniProstorOdgovor, Resources.PoslovniProstorOdgovor });

        }

        private void WorkerProgressChanged(object sender, ProgressChangedEventArgs e)
        {
            barProgress.EditValue = e.ProgressPercentage;
        }

        /// <summary>
        /// Runs on the UI thread once DoWork returns. The pending array is cleared before
        /// ProcessFilesName is called, so the next request can be queued again.
        /// </summary>
        void WorkerRunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            barProgress.EditValue = 0;
            barProgress.Visibility = DevExpress.XtraBars.BarItemVisibility.Never;

            if (pendingFileArray != null)
            {
                string[] fileArray = pendingFileArray;
                pendingFileArray = null;
                ProcessFilesName(fileArray);
            }
        }


        /// <summary>
        /// When a check finishes without error and finds an update, the whole ribbon is disabled,
        /// so no further loads or exports can start.
        /// </summary>
        void updateController1_CheckForUpdateCompleted(object sender, Kjs.AppLife.Update.Controller.CheckForUpdateCompletedEventArgs e)
        {
            if (e.Error == null && e.Result)
            {
                mainRibbon.Enabled = false;
            }
        }

        #region Form Events

        /// <summary>
        /// Restores the place, size and last folder that frmMain_FormClosing saved.
        /// </summary>
        private void frmMain_Load(object sender, EventArgs e)
        {
            if (Settings.Default.WindowLocation != null)
                this.Location = Settings.Default.WindowLocation;

            if (Settings.Default.LastFolder != null)
                currentFolder = Settings.Default.LastFolder;

            if (Settings.Default.WindowSize != null)
                this.Size = Settings.Default.WindowSize;
        }

        #endregion

        #region Ribbon Events 

        private void barOpenFile_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            OpenFileDialog ofd = new OpenFileDialog();
            ofd.Multiselect = true;
            ofd.Filter = Resources.XMLFilesXml;
            ofd.Title = Resources.Open;

            if (!string.IsNullOrEmpty(currentFolder))
                ofd.InitialDirectory = currentFolder;

            // The dialog allows several files, so one load can cover any number of them.
            if (ofd.ShowDialog() == DialogResult.OK)
            {
                isOpenedFile = true;
                // The folder comes from the first selected file: "/data/a.xml" gives "/data".
                currentFolder = Path.GetDirectoryName(ofd.FileName);
                currentFileNames = ofd.FileNames;
                ProcessFilesName(currentFileNames);
            }
        }

        private void barOpenFolder_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            FolderBrowserDialog fbd = new FolderBrowserDialog();

            if (!string.IsNullOrEmpty(currentFolder))
                fbd.SelectedPath = currentFolder;

            // Opening a folder switches Refresh into folder mode, so files added to the folder
            // later are picked up.
            if (fbd.ShowDialog() == DialogResult.OK)
            {
                isOpenedFile = false;
                currentFolder = fbd.SelectedPath;
                ProcessFolderName(fbd.SelectedPath);
            }
        }

        /// <summary>
        /// Does nothing if nothing has been loaded yet: no files and no folder.
        /// </summary>
        private void barRefresh_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            if (isOpenedFile && currentFileNames != null && currentFileNames.Length > 0)
            {
                ProcessFilesName(currentFileNames);
            }
            else if (!string.IsNullOrEmpty(currentFolder))
            {
                ProcessFolderName(currentFolder);
            }
        }

        private void ProcessFolderName(string selectedFolder)
        {
            // Lists only the .xml files directly in the folder, not those in its subfolders. The
            // list is stored so it stays the current set.
            currentFileNames = Directory.GetFiles(selectedFolder, "*.xml");
            ProcessFilesName(currentFileNames);
        }

        private void ProcessFilesName(string[] fileArray)
        {
            // A load asked for while another still runs starts when that one ends.
            if (_worker.IsBusy)
            {
                pendingFileArray = fileArray;
                return;
            }

            // The maximum is the file count, to match the per-file index that DoWork reports.
            repositoryItemProgressBar1.Minimum = 0;
            repositoryItemProgressBar1.Maximum = fileArray.Length;

            barProgress.Visibility = DevExpress.XtraBars.BarItemVisibility.Always;
            _worker.RunWorkerAsync(fileArray);
        }

        /// <summary>
        /// Reuses the child window whose Name equals the given name, so a reload replaces that
        /// window's data instead of opening a second window. With no data, an existing window is
        /// disposed and no new one is made.
        /// </summary>
        private void CreateMDIGridForm(System.Collections.IList dataSource, string name)
        {
            var iFormMDI = IsExistMDI(name);

            if (dataSource.Count > 0)
            {
                if (iFormMDI == null)
                    iFormMDI = new FormMDI();

                iFormMDI.Name = name;
                iFormMDI.Text = name;
                iFormMDI.LoadDataSource(dataSource);
                iFormMDI.MdiParent = this;
                iFormMDI.Show();
            }
            else if (iFormMDI != null)
                iFormMDI.Dispose();
        }

        /// <summary>
        /// Matches on Name, which CreateMDIGridForm sets to the resource text. Every child is
        /// assumed to be a FormMDI, and the cast throws otherwise.
        /// </summary>
        private FormMDI IsExistMDI(string formName)
        {
            foreach (Form frm in MdiChildren)
            {
                if (frm.Name == formName)
                {
                    return (FormMDI)frm;
                }
            }

            return null;
        }

        /// <summary>
        /// Links the active child's grid to a new printing system. The document is built before the
        /// preview dialog opens, so the preview already has pages. All three objects are disposed
        /// once the dialog closes.
        /// </summary>
        private void btnPrintReview_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            var mdi = (FormMDI)this.ActiveMdiChild;

            if (mdi != null)
            {
                PrintingSystem ps = new PrintingSystem();
                PrintableComponentLink link = new PrintableComponentLink(ps);
                link.Component = mdi.gridData;

                frmPrint frm = new frmPrint();
                frm.printControl1.PrintingSystem = ps;
                link.CreateDocument();
                frm.ShowDialog();
                frm.Dispose();
                link.Dispose();
                ps.Dispose();
            }
        }

        private void btnExportExcel_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            var mdi = (FormMDI)this.ActiveMdiChild;

            if (mdi != null)
            {
                SaveFileDialog sfd = new SaveFileDialog();
                sfd.Filter = "Excel Workbook |*.xlsx |Excel 97-2003 Workbook |*.xls";
                sfd.Title = Resources.Save;

                if (sfd.ShowDialog() == DialogResult.OK)
                {

                    // FilterIndex counts from 1, so the first filter entry (.xlsx) gives 1; any
                    // other choice writes the older .xls format.
                    if (sfd.FilterIndex == 1)
                        mdi.gridData.ExportToXlsx(sfd.FileName);
                    else
                        mdi.gridData.ExportToXls(sfd.FileName);
                }
            }
        }

        private void btnExportPDF_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            var mdi = (FormMDI)this.ActiveMdiChild;

            if (mdi != null)
            {
                SaveFileDialog sfd = new SaveFileDialog();
                sfd.Filter = "PDF |*.pdf";
                sfd.Title = Resources.Save;

                if (sfd.ShowDialog() == DialogResult.OK)
                    mdi.gridData.ExportToPdf(sfd.FileName);
            }
        }

        private void btnExportWord_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            var mdi = (FormMDI)this.ActiveMdiChild;

            if (mdi != null)
            {
                SaveFileDialog sfd = new SaveFileDialog();
                sfd.Filter = "Word |*.doc|RTF |*.rtf";
                sfd.Title = Resources.Save;

                if (sfd.ShowDialog() == DialogResult.OK)
                    mdi.gridData.ExportToRtf(sfd.FileName);
            }
        }

        /// <summary>
        /// With no active child, the calculator opens with a null object; otherwise it gets the row
        /// selected in the active grid.
        /// </summary>
        private void barZki_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            var mdi = (FormMDI)this.ActiveMdiChild;
            object obj = null;

            if (mdi != null)
                obj = mdi.GetCurrentSelectedObject();

            using (var frmCalculator = new frmCalculateZki(obj))
            {
                frmCalculator.ShowDialog();
            }
        }

        private void barEcho_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            var frmEcho = new frmEcho();
            frmEcho.ShowDialog();
        }

        private void barAbout_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            var frmAbout = new frmAbout();
            frmAbout.ShowDialog();
        }

        private void barSendFeedback_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            HelperClass.StartIE("https://www.feedback.example/Explorer/Feedback.aspx");
        }

        /// <summary>
        /// Saves the window place, the last folder and the size for the next run.
        /// </summary>
        private void frmMain_FormClosing(object sender, FormClosingEventArgs e)
        {
            Settings.Default.WindowLocation = this.Location;
            Settings.Default.LastFolder = currentFolder;

            if (this.WindowState == FormWindowState.Normal)
            {
                Settings.Default.WindowSize = this.Size;
            }
            else
            {
                // When the window is maximized or minimized, RestoreBounds keeps the normal size,
                // so the next start opens at that size and not full screen.
                Settings.Default.WindowSize = this.RestoreBounds.Size;
            }

            Settings.Default.Save();
        }

        /// <summary>
        /// Only when the dialog returns OK is every child grid refreshed, so each one redraws under
        /// the changed settings.
        /// </summary>
        private void barSettings_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            using (var frm = new frmSettings())
            {
                if (frm.ShowDialog() == DialogResult.OK)
                {
                    foreach (Form f in this.MdiChildren)
                    {
                        ((FormMDI)f).RefreshGridView();
                    }

                }
            }

        }

        /// <summary>
        /// Exits the whole application, so frmMain_FormClosing still runs and saves the settings.
        /// </summary>
        private void barEnd_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            Application.Exit();
        }

        #endregion
    }
}
