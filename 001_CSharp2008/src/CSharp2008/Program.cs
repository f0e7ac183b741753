/*
 * Starts the application on an STA thread with visual styles enabled and GDI+ text rendering as
 * the default, then runs the form until it closes.
 */
using System;
using System.Windows.Forms;

namespace CSharp2008
{
    static class Program
    {
        /// <summary>
        /// Der Haupteinstiegspunkt für die Anwendung.
        /// </summary>
        [STAThread]
        static void Main()
        {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);
            Application.Run(new Form1());
        }
    }
}
