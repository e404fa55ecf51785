/*
 * Runs the Windows Forms message loop with a new pod form as main window until that form closes.
 */
using System;
using System.Windows.Forms;

namespace pod
{
    static class Program
    {
        [STAThread]
        static void Main()
        {
            Application.EnableVisualStyles();
            Application.Run(new pod());
        }
    }
}
