using System;
using System.Windows.Forms;

namespace Ralsanex
{
    static class Program
    {
        /// <summary>Runs the Scheduler as its own program, with the uploader's login as the form it goes back to; the program ends when the Scheduler closes.</summary>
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
