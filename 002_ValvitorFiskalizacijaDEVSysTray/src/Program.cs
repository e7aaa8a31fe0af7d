/*
 * Runs with no main window: Main loads the configuration from the program's folder, puts an icon
 * with a two-item menu in the notification area, and runs a message loop that ends only on
 * Application.Exit. The settings form is kept in one static field, so at most one is open at a
 * time. When that form closes with NeedsRefresh set, the configuration is read again from disk, so
 * the next form gets the saved values.
 */
using System;
using System.Windows.Forms;

namespace Valvitor.FiskalizacijaDEV.SysTray
{
    /// <summary>
    /// Starts the program as an icon in the notification area; its menu opens the settings and
    /// ends the program.
    /// </summary>
    public static class Program
    {
        private static Configuration config;
        private static string currentPath;
        private static NotifyIcon notifyIcon;
        private static ConfigurationForm form;

        [STAThread]
        public static void Main()
        {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);

            currentPath = AppDomain.CurrentDomain.BaseDirectory;
            config = Configuration.Load(currentPath);

            ContextMenu menu = new ContextMenu();
            menu.MenuItems.Add("Namještanja", new EventHandler(mnuNamjestanja_Click));
            menu.MenuItems.Add("Izlaz", new EventHandler(mnuIzlaz_Click));

            notifyIcon = new NotifyIcon()
            {
                Icon = Properties.Resources.MainIcon,
                Text = "Fiskalizacija",
                ContextMenu = menu,
                Visible = true
            };
            // Run with no form, so closing the settings form does not end the program.
            Application.Run();
        }

        // Not modal, so that "Izlaz" also ends the program while the settings are open.
        private static void mnuNamjestanja_Click(object sender, EventArgs e)
        {
            if (form != null)
            {
                form.Activate();
                return;
            }
            form = new ConfigurationForm(config, currentPath);
            form.FormClosed += delegate
            {
                if (form.NeedsRefresh)
                    config = Configuration.Load(currentPath);
                form = null;
            };
            form.Show();
        }

        private static void mnuIzlaz_Click(object sender, EventArgs e)
        {
            // Hiding the icon first takes it out of the notification area before the loop stops.
            notifyIcon.Visible = false;
            Application.Exit();
        }
    }
}
