// Stand-in for the AppLife update display (Kjs.AppLife.Update.Controller.UpdateDisplay), on plain
// WinForms: a link that checks for an update through its UpdateController and, once one is found,
// a link that applies it.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Kjs.AppLife.Update.Controller
{
    public class UpdateDisplay : UserControl, ISupportInitialize
    {
        private readonly LinkLabel checkLink = new LinkLabel { AutoSize = true, Text = "Check for updates" };
        private readonly Label status = new Label { AutoSize = true };
        private readonly LinkLabel applyLink = new LinkLabel { AutoSize = true, Text = "Apply update", Visible = false };
        private UpdateController controller;

        public UpdateDisplay()
        {
            // One row, the links first, so that a long status is cut rather than wrapping a link out of view.
            var flow = new FlowLayoutPanel { Dock = DockStyle.Fill, WrapContents = false };
            flow.Controls.AddRange(new Control[] { checkLink, applyLink, status });
            foreach (Control c in flow.Controls) c.Margin = new Padding(1);
            Controls.Add(flow);
            checkLink.LinkClicked += (s, e) =>
            {
                if (controller == null) return;
                checkLink.Enabled = false;
                status.Text = "Checking for updates...";
                controller.CheckForUpdateAsync();
            };
            applyLink.LinkClicked += (s, e) => controller?.ApplyUpdate();
        }

        public string ApplicationName { get; set; }
        public string NoUpdateCustomText { get; set; }
        public Image NoUpdateImageLarge { get; set; }
        public Image NoUpdateImageSmall { get; set; }
        public string ReadyToApplyCustomText { get; set; }
        public Image ReadyToApplyImageLarge { get; set; }
        public Image ReadyToApplyImageSmall { get; set; }
        public string SummaryCustomHtml { get; set; }
        public string SummaryCustomText { get; set; }

        public UpdateController UpdateController
        {
            get { return controller; }
            set
            {
                if (controller != null) controller.CheckForUpdateCompleted -= Completed;
                controller = value;
                if (controller != null) controller.CheckForUpdateCompleted += Completed;
            }
        }

        private void Completed(object sender, CheckForUpdateCompletedEventArgs e)
        {
            checkLink.Enabled = true;
            bool found = e.Error == null && e.Result;
            if (e.Error != null)
                status.Text = "Update check failed: " + e.Error.Message;
            else if (found)
                status.Text = (ReadyToApplyCustomText ?? "Version " + controller.PublishedVersion + " is available.")
                    + (string.IsNullOrEmpty(controller.Summary) ? "" : " " + (SummaryCustomText ?? controller.Summary));
            else
                status.Text = NoUpdateCustomText ?? "No updates are available.";
            applyLink.Visible = found;
        }

        public void BeginInit() { }
        public void EndInit() { }
    }
}
