using System;
using System.Diagnostics;
using Microsoft.VisualBasic.ApplicationServices;

namespace AlretixUpdater.My
{
    /// <summary>
    /// The application object of MyProject.Application: FrmAlretixUpdater is the main form, and
    /// settings are saved when it closes.
    /// </summary>
    internal class MyApplication : WindowsFormsApplicationBase
    {
        public MyApplication() : base(AuthenticationMode.Windows)
        {
            this.IsSingleInstance = false;
            this.EnableVisualStyles = true;
            this.SaveMySettingsOnExit = true;
            this.ShutdownStyle = ShutdownMode.AfterMainFormCloses;
        }

        [DebuggerStepThrough]
        protected override void OnCreateMainForm()
        {
            this.MainForm = MyProject.Forms.FrmAlretixUpdater;
        }

        [STAThread]
        internal static void Main(string[] args)
        {
            MyProject.Application.Run(args);
        }
    }

    /// <summary>The computer object of MyProject.Computer.</summary>
    internal class MyComputer : Microsoft.VisualBasic.Devices.Computer
    {
    }

    /// <summary>The settings object behind My.Settings.</summary>
    internal static class MySettingsProperty
    {
        internal static MySettings Settings
        {
            get { return MySettings.Default; }
        }
    }
}
