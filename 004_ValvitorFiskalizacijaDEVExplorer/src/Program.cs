/*
 * Starts the Explorer: it turns on visual styles, then runs a message loop that lasts as long as
 * the frmMain window.
 */
using System;
using System.Windows.Forms;

namespace Valvitor.FiskalizacijaDEV.Explorer
{
    static class Program
    {
        /// <summary>
        /// The program's start: the ribbon window.
        /// </summary>
        [STAThread]
        static void Main()
        {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);
            Application.Run(new frmMain());
        }
    }
}
