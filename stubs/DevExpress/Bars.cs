// Stand-in for the DevExpress WinForms bars and ribbon (XtraBars), on plain WinForms: the ribbon is
// a panel of captioned groups of large buttons, the status bar a status strip; only the types and
// members that the Explorer uses.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraBars.Ribbon;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraBars
{
    /// <summary>
    /// The DevExpress enum has more values than these two (for customizing and runtime-only
    /// display); this stub keeps just Always and Never, and Never hides every view of the item.
    /// </summary>
    public enum BarItemVisibility { Always, Never }

    public enum BarItemLinkAlignment { Default, Right }

    /// <summary>
    /// Only Caption is defined here, while the DevExpress flags also cover other per-link settings
    /// such as the glyph.
    /// </summary>
    [Flags]
    public enum BarLinkUserDefines { None = 0, Caption = 1 }

    public class ItemClickEventArgs : EventArgs
    {
        public ItemClickEventArgs(BarItem item) { Item = item; }
        public BarItem Item { get; }
    }

    public delegate void ItemClickEventHandler(object sender, ItemClickEventArgs e);

    /// <summary>
    /// A command. Each place that shows it follows its properties: a large button (LargeGlyph above
    /// the caption) on the ribbon, a tool strip item in a menu or the status bar.
    /// </summary>
    public class BarItem : Component
    {
        private readonly List<KeyValuePair<Component, string>> views = new List<KeyValuePair<Component, string>>();
        private string caption;
        private Image glyph, largeGlyph;
        private bool enabled = true;
        private BarItemVisibility visibility;

        public string Caption { get { return caption; } set { caption = value; Sync(); } }
        public Image Glyph { get { return glyph; } set { glyph = value; Sync(); } }
        public Image LargeGlyph { get { return largeGlyph; } set { largeGlyph = value; Sync(); } }
        public bool Enabled { get { return enabled; } set { enabled = value; Sync(); } }
        public BarItemVisibility Visibility { get { return visibility; } set { visibility = value; Sync(); } }
        public BarItemLinkAlignment Alignment { get; set; }
        public int Id { get; set; }
        public string Name { get; set; }

        public event ItemClickEventHandler ItemClick;

        public void PerformClick()
        {
            if (enabled) ItemClick?.Invoke(this, new ItemClickEventArgs(this));
        }

        internal Control CreateButton() { return (Control)AddView(CreateButtonCore(), null); }

        internal ToolStripItem CreateToolItem(string captionOverride = null) { return (ToolStripItem)AddView(CreateToolItemCore(), captionOverride); }

        private Component AddView(Component view, string captionOverride)
        {
            views.RemoveAll(v => v.Key is Control ? ((Control)v.Key).IsDisposed || ((Control)v.Key).Parent == null
                : ((ToolStripItem)v.Key).IsDisposed || ((ToolStripItem)v.Key).Owner == null);
            views.Add(new KeyValuePair<Component, string>(view, captionOverride));
            Sync(view, captionOverride ?? caption);
            return view;
        }

        protected virtual Control CreateButtonCore()
        {
            var button = new Button
            {
                Size = new Size(76, 66),
                FlatStyle = FlatStyle.Flat,
                TextImageRelation = TextImageRelation.ImageAboveText,
                ImageAlign = ContentAlignment.TopCenter,
                TextAlign = ContentAlignment.BottomCenter,
            };
            button.FlatAppearance.BorderSize = 0;
            button.Click += (s, e) => OnButtonClick(button);
            return button;
        }

        protected virtual void OnButtonClick(Control button) { PerformClick(); }

        protected virtual ToolStripItem CreateToolItemCore()
        {
            var item = new ToolStripMenuItem();
            item.Click += (s, e) => PerformClick();
            return item;
        }

        protected void Sync()
        {
            foreach (var view in views) Sync(view.Key, view.Value ?? caption);
        }

        protected virtual void Sync(Component view, string text)
        {
            bool visible = visibility != BarItemVisibility.Never;
            var control = view as Control;
            if (control != null)
            {
                control.Text = text;
                if (control is ButtonBase) ((ButtonBase)control).Image = largeGlyph ?? glyph;
                control.Enabled = enabled;
                control.Visible = visible;
                return;
            }
            var item = (ToolStripItem)view;
            if (!(item is ToolStripControlHost)) item.Text = text;
            item.Image = glyph;
            item.Enabled = enabled;
            item.Visible = visible;
            if (Alignment == BarItemLinkAlignment.Right) item.Alignment = ToolStripItemAlignment.Right;
        }
    }

    public class BarButtonItem : BarItem { }

    public class LinkPersistInfo
    {
        public LinkPersistInfo(BarItem item) : this(BarLinkUserDefines.None, item, null) { }

        public LinkPersistInfo(BarLinkUserDefines userDefine, BarItem item, string caption)
        {
            UserDefine = userDefine;
            Item = item;
            Caption = caption;
        }

        public BarLinkUserDefines UserDefine { get; }
        public BarItem Item { get; }
        public string Caption { get; }
    }

    /// <summary>A button that drops down a menu of its links.</summary>
    public class BarSubItem : BarItem
    {
        public List<LinkPersistInfo> LinksPersistInfo { get; } = new List<LinkPersistInfo>();

        protected override void OnButtonClick(Control button)
        {
            var menu = new ContextMenuStrip();
            AddLinks(menu.Items);
            menu.Closed += (s, e) => button.BeginInvoke(new Action(menu.Dispose));
            menu.Show(button, new Point(0, button.Height));
        }

        protected override ToolStripItem CreateToolItemCore()
        {
            var item = new ToolStripMenuItem();
            item.DropDownOpening += (s, e) => { item.DropDownItems.Clear(); AddLinks(item.DropDownItems); };
            item.DropDownItems.Add(new ToolStripMenuItem()); // lets the menu open
            return item;
        }

        protected override void Sync(Component view, string text)
        {
            base.Sync(view, view is Button ? text + " \u25BE" : text);
        }

        private void AddLinks(ToolStripItemCollection items)
        {
            foreach (var link in LinksPersistInfo)
                items.Add(link.Item.CreateToolItem((link.UserDefine & BarLinkUserDefines.Caption) != 0 ? link.Caption : null));
        }
    }

    /// <summary>An editor in a bar; with a RepositoryItemProgressBar it is a progress bar showing EditValue.</summary>
    public class BarEditItem : BarItem
    {
        private RepositoryItem edit;
        private object editValue;

        public RepositoryItem Edit
        {
            get { return edit; }
            set { edit = value; if (edit != null) edit.Changed += Sync; Sync(); }
        }

        public object EditValue { get { return editValue; } set { editValue = value; Sync(); } }
        public int Width { get; set; } = 150;

        protected override ToolStripItem CreateToolItemCore()
        {
            if (edit is RepositoryItemProgressBar) return new ToolStripProgressBar { Size = new Size(Width, 16) };
            var box = new ToolStripTextBox();
            box.TextChanged += (s, e) => editValue = box.Text;
            return box;
        }

        protected override void Sync(Component view, string text)
        {
            base.Sync(view, text);
            var bar = view as ToolStripProgressBar;
            var settings = edit as RepositoryItemProgressBar;
            if (bar != null && settings != null)
            {
                bar.Minimum = Math.Min(settings.Minimum, settings.Maximum);
                bar.Maximum = settings.Maximum;
                int value = editValue == null ? bar.Minimum : Convert.ToInt32(editValue);
                bar.Value = Math.Max(bar.Minimum, Math.Min(bar.Maximum, value));
            }
            else if (view is ToolStripTextBox && ((ToolStripTextBox)view).Text != Convert.ToString(editValue))
                ((ToolStripTextBox)view).Text = Convert.ToString(editValue);
        }
    }

    public class BarItemCollection : List<BarItem> { }

    /// <summary>The links of a group or status bar; a change rebuilds what shows them.</summary>
    public class BarItemLinkCollection
    {
        internal readonly List<Tuple<BarItem, bool>> Links = new List<Tuple<BarItem, bool>>();
        internal Action Changed;

        public void Add(BarItem item) { Add(item, false); }

        /// <summary>
        /// DevExpress returns the new link from Add; here Add returns nothing and only records the
        /// item with its begin-group flag before the collection's Changed callback runs.
        /// </summary>
        public void Add(BarItem item, bool beginGroup)
        {
            Links.Add(Tuple.Create(item, beginGroup));
            Changed?.Invoke();
        }
    }
}

namespace DevExpress.XtraBars.Ribbon
{
    public class RibbonPageGroup : Component
    {
        public string Name { get; set; }
        public string Text { get; set; }
        /// <summary>
        /// ShowCaptionButton is only stored in this stub: no caption button is drawn on the group
        /// box, unlike DevExpress, which shows a small button in the group's caption when it is
        /// set.
        /// </summary>
        public bool ShowCaptionButton { get; set; }
        public BarItemLinkCollection ItemLinks { get; } = new BarItemLinkCollection();
    }

    public class RibbonPage : Component
    {
        public string Name { get; set; }
        public string Text { get; set; }
        public List<RibbonPageGroup> Groups { get; } = new List<RibbonPageGroup>();
    }

    /// <summary>
    /// The ribbon: the selected page's groups side by side, each a captioned box of large buttons
    /// (a link that begins a group starts a new box), built when the handle is made and again when
    /// a group's links change.
    /// </summary>
    public class RibbonControl : Panel, ISupportInitialize
    {
        private RibbonPage selectedPage;
        private bool initializing;

        public RibbonControl()
        {
            Dock = DockStyle.Top;
            Height = 96;
            // In this stub ExpandCollapseItem is a bare button with no handler, and it is never
            // placed on the ribbon, so the ribbon cannot be collapsed; the DevExpress item
            // minimizes and restores the ribbon.
            ExpandCollapseItem = new BarButtonItem();
        }

        public BarItemCollection Items { get; } = new BarItemCollection();
        public List<RibbonPage> Pages { get; } = new List<RibbonPage>();
        public RepositoryItemCollection RepositoryItems { get; } = new RepositoryItemCollection();
        public BarButtonItem ExpandCollapseItem { get; }
        public Image ApplicationIcon { get; set; }
        public int MaxItemId { get; set; }
        public RibbonStatusBar StatusBar { get; set; }

        public RibbonPage SelectedPage
        {
            get { return selectedPage ?? (Pages.Count > 0 ? Pages[0] : null); }
            set { selectedPage = value; Rebuild(); }
        }

        public void BeginInit() { initializing = true; }
        public void EndInit() { initializing = false; Rebuild(); }

        protected override void OnHandleCreated(EventArgs e)
        {
            base.OnHandleCreated(e);
            Rebuild();
        }

        /// <summary>
        /// No page headers are built: only the selected page's groups are shown, so pages change
        /// only when SelectedPage is set in code, whereas the DevExpress ribbon shows a tab for
        /// each page.
        /// </summary>
        internal void Rebuild()
        {
            if (initializing) return;
            SuspendLayout();
            foreach (var old in Controls.Cast<Control>().ToList()) old.Dispose();
            int x = 2;
            var page = SelectedPage;
            foreach (var group in page == null ? new List<RibbonPageGroup>() : page.Groups)
            {
                group.ItemLinks.Changed = Rebuild;
                GroupBox box = null;
                foreach (var link in group.ItemLinks.Links)
                {
                    if (box == null || link.Item2)
                    {
                        if (box != null) x = box.Right + 2;
                        box = new GroupBox { Text = box == null ? group.Text : "", Location = new Point(x, 0), Size = new Size(8, Height - 2) };
                        Controls.Add(box);
                    }
                    var button = link.Item1.CreateButton();
                    button.Location = new Point(box.Width - 4, 16);
                    box.Controls.Add(button);
                    box.Width += button.Width;
                }
                if (box != null) x = box.Right + 2;
            }
            ResumeLayout();
        }
    }

    /// <summary>The status bar: a status strip of its links.</summary>
    public class RibbonStatusBar : StatusStrip
    {
        public RibbonStatusBar()
        {
            ItemLinks.Changed = Rebuild;
            SizingGrip = false;
        }

        public BarItemLinkCollection ItemLinks { get; } = new BarItemLinkCollection();
        public RibbonControl Ribbon { get; set; }

        private void Rebuild()
        {
            Items.Clear();
            Items.Add(new ToolStripStatusLabel { Spring = true });
            foreach (var link in ItemLinks.Links) Items.Add(link.Item1.CreateToolItem());
        }
    }

    /// <summary>A form with a ribbon docked at the top and a status bar at the bottom.</summary>
    public class RibbonForm : XtraForm
    {
        private RibbonControl ribbon;
        private RibbonStatusBar statusBar;

        public RibbonControl Ribbon
        {
            get { return ribbon; }
            set { ribbon = value; if (value != null) value.Dock = DockStyle.Top; }
        }

        public RibbonStatusBar StatusBar
        {
            get { return statusBar; }
            set { statusBar = value; if (value != null) value.Dock = DockStyle.Bottom; }
        }
    }
}
