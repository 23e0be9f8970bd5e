/*
 * Runs a notes form as the main window until it closes.
 */
using System;
using System.Windows.Forms;
namespace Synergy_Notes
{
    static class Program
    {
        [STAThread]
        static void Main()
        {
            Application.Run(new notes());
        }
    }
}
