// Stand-in for the DevExpress WinForms editors (XtraEditors), on plain WinForms controls:
// only the types and members that the Explorer's forms use.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.Utils
{
    public class AppearanceOptions
    {
        public bool UseBackColor { get; set; }
    }

    public class AppearanceObject
    {
        public Color BackColor { get; set; }
        public AppearanceOptions Options { get; } = new AppearanceOptions();
    }
}

namespace DevExpress.XtraEditors.Controls
{
    public enum BorderStyles { Default, NoBorder }

    public enum ButtonPredefines { Glyph, Combo, DropDown, Ellipsis }

    public class EditorButton
    {
        public EditorButton(ButtonPredefines kind) { Kind = kind; }
        public ButtonPredefines Kind { get; set; }
    }
}

namespace DevExpress.XtraEditors.Repository
{
    /// <summary>Settings of an editor; an editor control applies them at EndInit and when they change.</summary>
    public class RepositoryItem : Component, ISupportInitialize
    {
        internal Action Changed;
        private bool readOnly;

        public string Name { get; set; }
        public bool ReadOnly { get { return readOnly; } set { readOnly = value; Changed?.Invoke(); } }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public BorderStyles BorderStyle { get; set; }

        /// <summary>
        /// BeginInit does nothing here, so every property set is applied to the control at once; in
        /// DevExpress, changes made between BeginInit and EndInit are held until EndInit.
        /// </summary>
        public void BeginInit() { }
        public void EndInit() { Changed?.Invoke(); }
    }

    public class RepositoryItemTextEdit : RepositoryItem { }

    public class RepositoryItemHyperLinkEdit : RepositoryItemTextEdit { }

    public class RepositoryItemProgressBar : RepositoryItem
    {
        private int minimum, maximum = 100;
        public int Minimum { get { return minimum; } set { minimum = value; Changed?.Invoke(); } }
        public int Maximum { get { return maximum; } set { maximum = value; Changed?.Invoke(); } }
    }

    public class RepositoryItemPopupContainerEdit : RepositoryItem
    {
        public List<EditorButton> Buttons { get; } = new List<EditorButton>();
    }

    public class RepositoryItemCollection : List<RepositoryItem> { }
}

namespace DevExpress.XtraEditors
{
    public class XtraForm : Form { }

    public class LabelControl : Label
    {
        public LabelControl() { AutoSize = true; }
    }

    public class SimpleButton : Button { }

    public class PanelControl : Panel, ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
    }

    /// <summary>A text box whose Properties (ReadOnly) are those of a RepositoryItemTextEdit.</summary>
    public class TextEdit : TextBox
    {
        public TextEdit()
        {
            Properties.Changed = () => ReadOnly = Properties.ReadOnly;
        }

        public RepositoryItemTextEdit Properties { get; } = new RepositoryItemTextEdit();
    }

    /// <summary>A link label: EditValue is the shown text; Click is raised when it is clicked.</summary>
    public class HyperLinkEdit : LinkLabel
    {
        public HyperLinkEdit()
        {
            AutoSize = true;
            Properties.Changed = () =>
            {
                if (Properties.Appearance.Options.UseBackColor) BackColor = Properties.Appearance.BackColor;
                BorderStyle = Properties.BorderStyle == BorderStyles.NoBorder ? BorderStyle.None : BorderStyle.FixedSingle;
            };
        }

        public RepositoryItemHyperLinkEdit Properties { get; } = new RepositoryItemHyperLinkEdit();
        public object EditValue { get { return Text; } set { Text = Convert.ToString(value); } }
        /// <summary>
        /// MenuManager is only stored here and used by nothing; in DevExpress it supplies the
        /// editor's context menu.
        /// </summary>
        public object MenuManager { get; set; }
    }
}

namespace DevExpress.XtraTabbedMdi
{
    /// <summary>
    /// Makes its MdiParent an MDI container whose children are shown maximized, one tab each in a
    /// strip above them; choosing a tab activates its child.
    /// </summary>
    public class XtraTabbedMdiManager : Component
    {
        private Form mdiParent;
        private readonly TabControl tabs = new TabControl { Dock = DockStyle.Top, Height = 24 };
        private bool syncing;

        public XtraTabbedMdiManager()
        {
            tabs.SelectedIndexChanged += (s, e) =>
            {
                var child = tabs.SelectedTab?.Tag as Form;
                if (!syncing && child != null && !child.IsDisposed) child.Activate();
            };
        }

        public Form MdiParent
        {
            get { return mdiParent; }
            set
            {
                if (mdiParent != null)
                {
                    mdiParent.MdiChildActivate -= SyncTabs;
                    mdiParent.Controls.Remove(tabs);
                }
                mdiParent = value;
                if (value == null) return;
                value.IsMdiContainer = true;
                value.Controls.Add(tabs);
                tabs.BringToFront();
                foreach (Control c in value.Controls)
                    if (c is MdiClient) c.BringToFront(); // docked last: fills what the bars leave
                value.MdiChildActivate += SyncTabs;
                SyncTabs(null, EventArgs.Empty);
            }
        }

        private void SyncTabs(object sender, EventArgs e)
        {
            if (mdiParent == null || mdiParent.Disposing || mdiParent.IsDisposed) return; // its children go with it
            syncing = true;
            var children = mdiParent.MdiChildren.Where(f => !f.IsDisposed && f.Visible).ToList();
            foreach (var page in tabs.TabPages.Cast<TabPage>().ToList())
                if (!children.Contains((Form)page.Tag)) tabs.TabPages.Remove(page);
            foreach (var child in children)
            {
                var page = tabs.TabPages.Cast<TabPage>().FirstOrDefault(p => p.Tag == child);
                if (page == null)
                {
                    page = new TabPage { Tag = child };
                    tabs.TabPages.Add(page);
                    child.FormClosed += SyncTabs;
                    child.VisibleChanged += SyncTabs;
                    child.Disposed += SyncTabs;
                    child.WindowState = FormWindowState.Maximized;
                }
                page.Text = child.Text;
                if (child == mdiParent.ActiveMdiChild) tabs.SelectedTab = page;
            }
            tabs.Visible = children.Count > 0;
            syncing = false;
        }
    }
}
