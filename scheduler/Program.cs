using System;
using System.Windows.Forms;

namespace Ralsanex
{
    static class Program
    {
        /// <summary>The Scheduler runs as its own program; closing it shows the uploader's login.</summary>
        [STAThread]
        static void Main()
        {
            Application.EnableVisualStyles();
            var scheduler = new Scheduler();
            scheduler.gobackto = My.MyProject.Forms.login;
            Application.Run(scheduler);
        }
    }
}
