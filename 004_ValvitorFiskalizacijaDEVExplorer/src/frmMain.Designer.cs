namespace Valvitor.FiskalizacijaDEV.Explorer
{
    partial class frmMain
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmMain));
            this.mainRibbon = new DevExpress.XtraBars.Ribbon.RibbonControl();
            this.barOpenFile = new DevExpress.XtraBars.BarButtonItem();
            this.barOpenFolder = new DevExpress.XtraBars.BarButtonItem();
            this.btnPrintReview = new DevExpress.XtraBars.BarButtonItem();
            this.barRefresh = new DevExpress.XtraBars.BarButtonItem();
            this.barEcho = new DevExpress.XtraBars.BarButtonItem();
            this.barAbout = new DevExpress.XtraBars.BarButtonItem();
            this.barZki = new DevExpress.XtraBars.BarButtonItem();
            this.barSendFeedback = new DevExpress.XtraBars.BarButtonItem();
            this.barCoffeeTime = new DevExpress.XtraBars.BarButtonItem();
            this.barExport = new DevExpress.XtraBars.BarSubItem();
            this.btnExportExcel = new DevExpress.XtraBars.BarButtonItem();
            this.btnExportPDF = new DevExpress.XtraBars.BarButtonItem();
            this.btnExportWord = new DevExpress.XtraBars.BarButtonItem();
            this.barProgress = new DevExpress.XtraBars.BarEditItem();
            this.repositoryItemProgressBar1 = new DevExpress.XtraEditors.Repository.RepositoryItemProgressBar();
            this.barSettings = new DevExpress.XtraBars.BarButtonItem();
            this.barEnd = new DevExpress.XtraBars.BarButtonItem();
            this.ribbonPage1 = new DevExpress.XtraBars.Ribbon.RibbonPage();
            this.ribbonPageGroup1 = new DevExpress.XtraBars.Ribbon.RibbonPageGroup();
            this.ribbonPageGroup3 = new DevExpress.XtraBars.Ribbon.RibbonPageGroup();
            this.ribbonPageGroup4 = new DevExpress.XtraBars.Ribbon.RibbonPageGroup();
            this.ribbonPageGroup2 = new DevExpress.XtraBars.Ribbon.RibbonPageGroup();
            this.ribbonPageGroup5 = new DevExpress.XtraBars.Ribbon.RibbonPageGroup();
            this.repositoryItemPopupContainerEdit1 = new DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit();
            this.ribbonStatusBar1 = new DevExpress.XtraBars.Ribbon.RibbonStatusBar();
            this.updateController1 = new Kjs.AppLife.Update.Controller.UpdateController(this.components);
            this.topPanelControl = new DevExpress.XtraEditors.PanelControl();
            this.topPanel = new DevExpress.XtraEditors.PanelControl();
            this.hleShowAd = new DevExpress.XtraEditors.HyperLinkEdit();
            this.labelControl1 = new DevExpress.XtraEditors.LabelControl();
            this.updateDisplay1 = new Kjs.AppLife.Update.Controller.UpdateDisplay();
            ((System.ComponentModel.ISupportInitialize)(this.mainRibbon)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.repositoryItemProgressBar1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.repositoryItemPopupContainerEdit1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.topPanelControl)).BeginInit();
            this.topPanelControl.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.topPanel)).BeginInit();
            this.topPanel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.hleShowAd.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.updateDisplay1)).BeginInit();
            this.SuspendLayout();
            // 
            // mainRibbon
            // 
            this.mainRibbon.AllowDrop = true;
            resources.ApplyResources(this.mainRibbon, "mainRibbon");
            this.mainRibbon.ApplicationIcon = global::Valvitor.FiskalizacijaDEV.Explorer.Properties.Resources._19_gear;
            this.mainRibbon.ExpandCollapseItem.Id = 0;
            this.mainRibbon.ExpandCollapseItem.Name = "";
            this.mainRibbon.Items.AddRange(new DevExpress.XtraBars.BarItem[] {
            this.mainRibbon.ExpandCollapseItem,
            this.barOpenFile,
            this.barOpenFolder,
            this.btnPrintReview,
            this.barRefresh,
            this.barEcho,
            this.barAbout,
            this.barZki,
            this.barSendFeedback,
            this.barCoffeeTime,
            this.barExport,
            this.btnExportExcel,
            this.btnExportPDF,
            this.btnExportWord,
            this.barProgress,
            this.barSettings,
            this.barEnd});
            this.mainRibbon.MaxItemId = 23;
            this.mainRibbon.Name = "mainRibbon";
            this.mainRibbon.Pages.AddRange(new DevExpress.XtraBars.Ribbon.RibbonPage[] {
            this.ribbonPage1});
            this.mainRibbon.RepositoryItems.AddRange(new DevExpress.XtraEditors.Repository.RepositoryItem[] {
            this.repositoryItemProgressBar1,
            this.repositoryItemPopupContainerEdit1});
            this.mainRibbon.SelectedPage = this.ribbonPage1;
            this.mainRibbon.StatusBar = this.ribbonStatusBar1;
            // 
            // barOpenFile
            // 
            resources.ApplyResources(this.barOpenFile, "barOpenFile");
            this.barOpenFile.Id = 1;
            this.barOpenFile.LargeGlyph = global::Valvitor.FiskalizacijaDEV.Explorer.Properties.Resources._40_inbox_2x;
            this.barOpenFile.Name = "barOpenFile";
            this.barOpenFile.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.barOpenFile_ItemClick);
            // 
            // barOpenFolder
            // 
            resources.ApplyResources(this.barOpenFolder, "barOpenFolder");
            this.barOpenFolder.Id = 2;
            this.barOpenFolder.LargeGlyph = global::Valvitor.FiskalizacijaDEV.Explorer.Properties.Resources._191_collection_2x;
            this.barOpenFolder.Name = "barOpenFolder";
            this.barOpenFolder.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.barOpenFolder_ItemClick);
            // 
            // btnPrintReview
            // 
            resources.ApplyResources(this.btnPrintReview, "btnPrintReview");
            this.btnPrintReview.Id = 3;
            this.btnPrintReview.LargeGlyph = global::Valvitor.FiskalizacijaDEV.Explorer.Properties.Resources._185_printer_2x;
            this.btnPrintReview.Name = "btnPrintReview";
            this.btnPrintReview.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnPrintReview_ItemClick);
            // 
            // barRefresh
            // 
            resources.ApplyResources(this.barRefresh, "barRefresh");
            this.barRefresh.Id = 4;
            this.barRefresh.LargeGlyph = global::Valvitor.FiskalizacijaDEV.Explorer.Properties.Resources._01_refresh_2x;
            this.barRefresh.Name = "barRefresh";
            this.barRefresh.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.barRefresh_ItemClick);
            // 
            // barEcho
            // 
            resources.ApplyResources(this.barEcho, "barEcho");
            this.barEcho.Id = 5;
            this.barEcho.LargeGlyph = global::Valvitor.FiskalizacijaDEV.Explorer.Properties.Resources._03_loopback_2x;
            this.barEcho.Name = "barEcho";
            this.barEcho.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.barEcho_ItemClick);
            // 
            // barAbout
            // 
            resources.ApplyResources(this.barAbout, "barAbout");
            this.barAbout.Id = 6;
            this.barAbout.LargeGlyph = global::Valvitor.FiskalizacijaDEV.Explorer.Properties.Resources._42_info_2x;
            this.barAbout.Name = "barAbout";
            this.barAbout.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.barAbout_ItemClick);
            // 
            // barZki
            // 
            resources.ApplyResources(this.barZki, "barZki");
            this.barZki.Id = 7;
            this.barZki.LargeGlyph = global::Valvitor.FiskalizacijaDEV.Explorer.Properties.Resources._295_shield_2x;
            this.barZki.Name = "barZki";
            this.barZki.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.barZki_ItemClick);
            // 
            // barSendFeedback
            // 
            resources.ApplyResources(this.barSendFeedback, "barSendFeedback");
            this.barSendFeedback.Id = 9;
            this.barSendFeedback.LargeGlyph = global::Valvitor.FiskalizacijaDEV.Explorer.Properties.Resources._124_bullhorn_2x;
            this.barSendFeedback.Name = "barSendFeedback";
            this.barSendFeedback.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.barSendFeedback_ItemClick);
            // 
            // barCoffeeTime
            // 
            resources.ApplyResources(this.barCoffeeTime, "barCoffeeTime");
            this.barCoffeeTime.Id = 10;
            this.barCoffeeTime.LargeGlyph = global::Valvitor.FiskalizacijaDEV.Explorer.Properties.Resources._34_coffee_2x;
            this.barCoffeeTime.Name = "barCoffeeTime";
            // 
            // barExport
            // 
            resources.ApplyResources(this.barExport, "barExport");
            this.barExport.Id = 12;
            this.barExport.LargeGlyph = global::Valvitor.FiskalizacijaDEV.Explorer.Properties.Resources._266_upload_2x;
            this.barExport.LinksPersistInfo.AddRange(new DevExpress.XtraBars.LinkPersistInfo[] {
            new DevExpress.XtraBars.LinkPersistInfo(this.btnExportExcel),
            new DevExpress.XtraBars.LinkPersistInfo(this.btnExportPDF),
            new DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, this.btnExportWord, "Word")});
            this.barExport.Name = "barExport";
            // 
            // btnExportExcel
            // 
            resources.ApplyResources(this.btnExportExcel, "btnExportExcel");
            this.btnExportExcel.Id = 15;
            this.btnExportExcel.Name = "btnExportExcel";
            this.btnExportExcel.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnExportExcel_ItemClick);
            // 
            // btnExportPDF
            // 
            resources.ApplyResources(this.btnExportPDF, "btnExportPDF");
            this.btnExportPDF.Id = 16;
            this.btnExportPDF.Name = "btnExportPDF";
            this.btnExportPDF.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnExportPDF_ItemClick);
            // 
            // btnExportWord
            // 
            resources.ApplyResources(this.btnExportWord, "btnExportWord");
            this.btnExportWord.Id = 17;
            this.btnExportWord.Name = "btnExportWord";
            this.btnExportWord.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.btnExportWord_ItemClick);
            // 
            // barProgress
            // 
            this.barProgress.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right;
            resources.ApplyResources(this.barProgress, "barProgress");
            this.barProgress.Edit = this.repositoryItemProgressBar1;
            this.barProgress.Id = 18;
            this.barProgress.Name = "barProgress";
            this.barProgress.Visibility = DevExpress.XtraBars.BarItemVisibility.Never;
            // 
            // repositoryItemProgressBar1
            // 
            this.repositoryItemProgressBar1.Name = "repositoryItemProgressBar1";
            // 
            // barSettings
            // 
            resources.ApplyResources(this.barSettings, "barSettings");
            this.barSettings.Id = 19;
            this.barSettings.LargeGlyph = global::Valvitor.FiskalizacijaDEV.Explorer.Properties.Resources._157_wrench_2x;
            this.barSettings.Name = "barSettings";
            this.barSettings.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.barSettings_ItemClick);
            // 
            // barEnd
            // 
            resources.ApplyResources(this.barEnd, "barEnd");
            this.barEnd.Id = 22;
            this.barEnd.LargeGlyph = global::Valvitor.FiskalizacijaDEV.Explorer.Properties.Resources._60_x_2x;
            this.barEnd.Name = "barEnd";
            this.barEnd.ItemClick += new DevExpress.XtraBars.ItemClickEventHandler(this.barEnd_ItemClick);
            // 
            // ribbonPage1
            // 
            this.ribbonPage1.Groups.AddRange(new DevExpress.XtraBars.Ribbon.RibbonPageGroup[] {
            this.ribbonPageGroup1,
            this.ribbonPageGroup3,
            this.ribbonPageGroup4,
            this.ribbonPageGroup2,
            this.ribbonPageGroup5});
            this.ribbonPage1.Name = "ribbonPage1";
            resources.ApplyResources(this.ribbonPage1, "ribbonPage1");
            // 
            // ribbonPageGroup1
            // 
            this.ribbonPageGroup1.ItemLinks.Add(this.barOpenFile);
            this.ribbonPageGroup1.ItemLinks.Add(this.barOpenFolder);
            this.ribbonPageGroup1.ItemLinks.Add(this.barRefresh);
            this.ribbonPageGroup1.ItemLinks.Add(this.barExport, true);
            this.ribbonPageGroup1.ItemLinks.Add(this.btnPrintReview);
            this.ribbonPageGroup1.Name = "ribbonPageGroup1";
            this.ribbonPageGroup1.ShowCaptionButton = false;
            resources.ApplyResources(this.ribbonPageGroup1, "ribbonPageGroup1");
            // 
            // ribbonPageGroup3
            // 
            this.ribbonPageGroup3.ItemLinks.Add(this.barEcho);
            this.ribbonPageGroup3.ItemLinks.Add(this.barZki);
            this.ribbonPageGroup3.Name = "ribbonPageGroup3";
            this.ribbonPageGroup3.ShowCaptionButton = false;
            resources.ApplyResources(this.ribbonPageGroup3, "ribbonPageGroup3");
            // 
            // ribbonPageGroup4
            // 
            this.ribbonPageGroup4.ItemLinks.Add(this.barSettings);
            this.ribbonPageGroup4.Name = "ribbonPageGroup4";
            this.ribbonPageGroup4.ShowCaptionButton = false;
            resources.ApplyResources(this.ribbonPageGroup4, "ribbonPageGroup4");
            // 
            // ribbonPageGroup2
            // 
            this.ribbonPageGroup2.ItemLinks.Add(this.barSendFeedback);
            this.ribbonPageGroup2.ItemLinks.Add(this.barAbout, true);
            this.ribbonPageGroup2.Name = "ribbonPageGroup2";
            this.ribbonPageGroup2.ShowCaptionButton = false;
            resources.ApplyResources(this.ribbonPageGroup2, "ribbonPageGroup2");
            // 
            // ribbonPageGroup5
            // 
            this.ribbonPageGroup5.ItemLinks.Add(this.barEnd);
            this.ribbonPageGroup5.Name = "ribbonPageGroup5";
            this.ribbonPageGroup5.ShowCaptionButton = false;
            resources.ApplyResources(this.ribbonPageGroup5, "ribbonPageGroup5");
            // 
            // repositoryItemPopupContainerEdit1
            // 
            resources.ApplyResources(this.repositoryItemPopupContainerEdit1, "repositoryItemPopupContainerEdit1");
            this.repositoryItemPopupContainerEdit1.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(((DevExpress.XtraEditors.Controls.ButtonPredefines)(resources.GetObject("repositoryItemPopupContainerEdit1.Buttons"))))});
            this.repositoryItemPopupContainerEdit1.Name = "repositoryItemPopupContainerEdit1";
            // 
            // ribbonStatusBar1
            // 
            this.ribbonStatusBar1.ItemLinks.Add(this.barProgress);
            resources.ApplyResources(this.ribbonStatusBar1, "ribbonStatusBar1");
            this.ribbonStatusBar1.Name = "ribbonStatusBar1";
            this.ribbonStatusBar1.Ribbon = this.mainRibbon;
            // 
            // updateController1
            // 
            this.updateController1.ApplicationId = new System.Guid("00000000-0000-0000-0000-000000000000");
            this.updateController1.BypassProxyOnLocal = true;
            this.updateController1.EnableAutoChaining = true;
            this.updateController1.PublicKeyToken = resources.GetString("updateController1.PublicKeyToken");
            this.updateController1.UpdateLocation = "https://updates.example/updates/Explorer";
            this.updateController1.UseHostAssemblyVersion = true;
            // 
            // topPanelControl
            // 
            this.topPanelControl.Controls.Add(this.topPanel);
            this.topPanelControl.Controls.Add(this.updateDisplay1);
            resources.ApplyResources(this.topPanelControl, "topPanelControl");
            this.topPanelControl.Name = "topPanelControl";
            // 
            // topPanel
            // 
            this.topPanel.Controls.Add(this.hleShowAd);
            this.topPanel.Controls.Add(this.labelControl1);
            resources.ApplyResources(this.topPanel, "topPanel");
            this.topPanel.Name = "topPanel";
            // 
            // hleShowAd
            // 
            resources.ApplyResources(this.hleShowAd, "hleShowAd");
            this.hleShowAd.MenuManager = this.mainRibbon;
            this.hleShowAd.Name = "hleShowAd";
            this.hleShowAd.Properties.Appearance.BackColor = ((System.Drawing.Color)(resources.GetObject("hleShowAd.Properties.Appearance.BackColor")));
            this.hleShowAd.Properties.Appearance.Options.UseBackColor = true;
            this.hleShowAd.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
            // 
            // labelControl1
            // 
            resources.ApplyResources(this.labelControl1, "labelControl1");
            this.labelControl1.Name = "labelControl1";
            // 
            // updateDisplay1
            // 
            this.updateDisplay1.ApplicationName = "";
            resources.ApplyResources(this.updateDisplay1, "updateDisplay1");
            this.updateDisplay1.Name = "updateDisplay1";
            this.updateDisplay1.NoUpdateCustomText = null;
            this.updateDisplay1.NoUpdateImageLarge = ((System.Drawing.Image)(resources.GetObject("updateDisplay1.NoUpdateImageLarge")));
            this.updateDisplay1.NoUpdateImageSmall = ((System.Drawing.Image)(resources.GetObject("updateDisplay1.NoUpdateImageSmall")));
            this.updateDisplay1.ReadyToApplyCustomText = null;
            this.updateDisplay1.ReadyToApplyImageLarge = ((System.Drawing.Image)(resources.GetObject("updateDisplay1.ReadyToApplyImageLarge")));
            this.updateDisplay1.ReadyToApplyImageSmall = ((System.Drawing.Image)(resources.GetObject("updateDisplay1.ReadyToApplyImageSmall")));
            this.updateDisplay1.SummaryCustomHtml = null;
            this.updateDisplay1.SummaryCustomText = null;
            this.updateDisplay1.UpdateController = this.updateController1;
            // 
            // frmMain
            // 
            this.AllowDrop = true;
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.topPanelControl);
            this.Controls.Add(this.ribbonStatusBar1);
            this.Controls.Add(this.mainRibbon);
            this.Name = "frmMain";
            this.Ribbon = this.mainRibbon;
            this.StatusBar = this.ribbonStatusBar1;
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.frmMain_FormClosing);
            ((System.ComponentModel.ISupportInitialize)(this.mainRibbon)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.repositoryItemProgressBar1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.repositoryItemPopupContainerEdit1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.topPanelControl)).EndInit();
            this.topPanelControl.ResumeLayout(false);
            this.topPanelControl.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.topPanel)).EndInit();
            this.topPanel.ResumeLayout(false);
            this.topPanel.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.hleShowAd.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.updateDisplay1)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private DevExpress.XtraBars.Ribbon.RibbonControl mainRibbon;
        private DevExpress.XtraBars.Ribbon.RibbonPage ribbonPage1;
        private DevExpress.XtraBars.Ribbon.RibbonPageGroup ribbonPageGroup1;
        private DevExpress.XtraBars.Ribbon.RibbonStatusBar ribbonStatusBar1;
        private DevExpress.XtraBars.BarButtonItem barOpenFile;
        private DevExpress.XtraBars.BarButtonItem barOpenFolder;
        private DevExpress.XtraBars.BarButtonItem btnPrintReview;
        private DevExpress.XtraBars.BarButtonItem barRefresh;
        private DevExpress.XtraBars.BarButtonItem barEcho;
        private DevExpress.XtraBars.BarButtonItem barAbout;
        private DevExpress.XtraBars.BarButtonItem barZki;
        private DevExpress.XtraBars.BarButtonItem barSendFeedback;
        private DevExpress.XtraBars.BarButtonItem barCoffeeTime;
        private DevExpress.XtraBars.Ribbon.RibbonPageGroup ribbonPageGroup3;
        private DevExpress.XtraBars.Ribbon.RibbonPageGroup ribbonPageGroup2;
        private DevExpress.XtraBars.BarSubItem barExport;
        private DevExpress.XtraBars.BarButtonItem btnExportExcel;
        private DevExpress.XtraBars.BarButtonItem btnExportPDF;
        private DevExpress.XtraBars.BarButtonItem btnExportWord;
        private Kjs.AppLife.Update.Controller.UpdateController updateController1;
        private DevExpress.XtraBars.BarEditItem barProgress;
        private DevExpress.XtraEditors.Repository.RepositoryItemProgressBar repositoryItemProgressBar1;
        private DevExpress.XtraBars.BarButtonItem barSettings;
        private DevExpress.XtraBars.Ribbon.RibbonPageGroup ribbonPageGroup4;
        private DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit repositoryItemPopupContainerEdit1;
        private DevExpress.XtraEditors.PanelControl topPanelControl;
        private DevExpress.XtraEditors.PanelControl topPanel;
        private DevExpress.XtraEditors.HyperLinkEdit hleShowAd;
        private DevExpress.XtraEditors.LabelControl labelControl1;
        private Kjs.AppLife.Update.Controller.UpdateDisplay updateDisplay1;
        private DevExpress.XtraBars.BarButtonItem barEnd;
        private DevExpress.XtraBars.Ribbon.RibbonPageGroup ribbonPageGroup5;
    }
}
