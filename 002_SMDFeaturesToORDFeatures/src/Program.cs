using System;
using System.Windows.Forms;

namespace SMDFeatures_To_ORDFeatures
{
    public static class Program
    {
        /// <summary>
        /// The main window, to which MDBData and Form1 write their status.
        /// </summary>
        public static Form1 MainForm;

        [STAThread]
        static void Main()
        {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);
            MainForm = new Form1();
            Application.Run(MainForm);
        }
    }
}
