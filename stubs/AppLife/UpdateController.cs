// Stand-in for the AppLife update controller (Kjs.AppLife.Update.Controller), on plain WinForms:
// the update server is not rebuilt. The check reads "version.txt" (first line the published
// version, the rest a summary) at UpdateLocation, a folder, a file: URI or an http(s) address, and
// compares it with the host (entry) assembly's version. The environment variable
// APPLIFE_UPDATE_LOCATION, when set, takes the place of UpdateLocation (to point it at this machine).
using System;
using System.ComponentModel;
using System.IO;
using System.Net;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;

namespace Kjs.AppLife.Update.Controller
{
    public class CheckForUpdateCompletedEventArgs : AsyncCompletedEventArgs
    {
        private readonly bool result;

        public CheckForUpdateCompletedEventArgs(bool result, Exception error) : base(error, false, null)
        {
            this.result = result;
        }

        /// <summary>True when a newer version is published.</summary>
        public bool Result { get { RaiseExceptionIfNecessary(); return result; } }
    }

    public delegate void CheckForUpdateCompletedEventHandler(object sender, CheckForUpdateCompletedEventArgs e);

    public class UpdateStartingEventArgs : EventArgs { }

    public delegate void UpdateStartingEventHandler(object sender, UpdateStartingEventArgs e);

    public class UpdateController : Component
    {
        public UpdateController(IContainer container) { container?.Add(this); }

        public Guid ApplicationId { get; set; }
        public bool BypassProxyOnLocal { get; set; }
        public bool EnableAutoChaining { get; set; }
        public string PublicKeyToken { get; set; }
        public string UpdateLocation { get; set; }
        public bool UseHostAssemblyVersion { get; set; }

        /// <summary>The version that is running: the entry assembly's.</summary>
        public Version Version
        {
            get { return (Assembly.GetEntryAssembly() ?? Assembly.GetExecutingAssembly()).GetName().Version; }
        }

        /// <summary>The version found by the last check, and its summary.</summary>
        public Version PublishedVersion { get; private set; }
        public string Summary { get; private set; }

        public event CheckForUpdateCompletedEventHandler CheckForUpdateCompleted;
        public event UpdateStartingEventHandler UpdateStarting;

        /// <summary>Checks on a worker thread; CheckForUpdateCompleted is raised on the caller's thread.</summary>
        public void CheckForUpdateAsync()
        {
            var context = SynchronizationContext.Current ?? new SynchronizationContext();
            ThreadPool.QueueUserWorkItem(_ =>
            {
                bool found = false;
                Exception error = null;
                try { found = CheckForUpdate(); }
                catch (Exception ex) { error = ex; }
                context.Post(s => CheckForUpdateCompleted?.Invoke(this, new CheckForUpdateCompletedEventArgs(found, error)), null);
            });
        }

        /// <summary>Reads the published version; true when it is newer than the running one.</summary>
        public bool CheckForUpdate()
        {
            string location = Environment.GetEnvironmentVariable("APPLIFE_UPDATE_LOCATION");
            if (string.IsNullOrEmpty(location)) location = UpdateLocation;
            string text;
            if (Uri.TryCreate(location, UriKind.Absolute, out var uri) && !uri.IsFile)
            {
                using (var client = new WebClient())
                {
                    if (BypassProxyOnLocal && client.Proxy is WebProxy proxy) proxy.BypassProxyOnLocal = true;
                    text = client.DownloadString(location.TrimEnd('/') + "/version.txt");
                }
            }
            else
                text = File.ReadAllText(Path.Combine(uri != null ? uri.LocalPath : location, "version.txt"));
            var lines = text.Split(new[] { '\n' }, 2);
            PublishedVersion = new Version(lines[0].Trim());
            Summary = lines.Length > 1 ? lines[1].Trim() : "";
            return PublishedVersion > Version;
        }

        /// <summary>Starts applying the found update: raises UpdateStarting, then closes the application
        /// so that the update can be installed (the stand-in installs nothing itself).</summary>
        public void ApplyUpdate()
        {
            UpdateStarting?.Invoke(this, new UpdateStartingEventArgs());
            Application.Exit();
        }
    }
}
