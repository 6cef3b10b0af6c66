using Microsoft.VisualBasic.CompilerServices;
using System;
using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Net;
using System.Runtime.CompilerServices;
using System.Threading;
using System.Windows.Forms;

namespace AlretixUpdater
{
    [DesignerGenerated()]
    public class FrmAlretixUpdater : Form
    {
        [AccessedThroughProperty("wc")]
        private WebClient _wc;

        [DebuggerStepThrough]
        private void InitializeComponent()
        {
            ComponentResourceManager resources = new ComponentResourceManager(typeof(FrmAlretixUpdater));
            this.LblStatus = new Label();
            this.ProgressBar1 = new ProgressBar();
            this.SuspendLayout();
            this.LblStatus.Font = new Font("Segoe UI", 9.75f, FontStyle.Regular, GraphicsUnit.Point, 177);
            this.LblStatus.Location = new Point(43, 31);
            this.LblStatus.Name = "LblStatus";
            this.LblStatus.Size = new Size(442, 81);
            this.LblStatus.TabIndex = 0;
            this.LblStatus.Text = "Label1";
            this.ProgressBar1.Location = new Point(46, 136);
            this.ProgressBar1.Name = "ProgressBar1";
            this.ProgressBar1.Size = new Size(439, 23);
            this.ProgressBar1.TabIndex = 1;
            base.AutoScaleDimensions = new SizeF(6f, 13f);
            base.AutoScaleMode = AutoScaleMode.Font;
            base.ClientSize = new Size(519, 173);
            this.Controls.Add(this.ProgressBar1);
            this.Controls.Add(this.LblStatus);
            this.Icon = (Icon)resources.GetObject("$this.Icon");
            base.MaximizeBox = false;
            base.MinimizeBox = false;
            this.Name = "FrmAlretixUpdater";
            base.RightToLeft = RightToLeft.Yes;
            base.RightToLeftLayout = true;
            base.StartPosition = FormStartPosition.CenterScreen;
            this.Text = "תוכנת עדכונים למרים";
            this.ResumeLayout(false);
        }

        [DebuggerNonUserCode]
        protected override void Dispose(bool disposing)
        {
            try
            {
                if (disposing && this.components != null)
                {
                    this.components.Dispose();
                }
            }
            finally
            {
                base.Dispose(disposing);
            }
        }

        public FrmAlretixUpdater()
        {
            this.Load += this.FrmAlretixUpdater_Load;
            base.Shown += this.FrmAlretixUpdater_Shown;
            this.targetFolder = "C:\\Alretix";
            this.MySqlconnectionString = "Server=db.example;Database=update_db;Uid=updater;Pwd=YOUR_DB_PASSWORD;Charset=utf8mb4;";
            this.InitializeComponent();
        }

        private WebClient wc
        {
            get
            {
                return this._wc;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                DownloadProgressChangedEventHandler value2 = this.wc_DownloadProgressChanged;
                AsyncCompletedEventHandler value3 = this.wc_DownloadFileCompleted;
                WebClient wc = this._wc;
                if (wc != null)
                {
                    wc.DownloadProgressChanged -= value2;
                    wc.DownloadFileCompleted -= value3;
                }
                this._wc = value;
                wc = this._wc;
                if (wc != null)
                {
                    wc.DownloadProgressChanged += value2;
                    wc.DownloadFileCompleted += value3;
                }
            }
        }

        private void FrmAlretixUpdater_Load(object sender, EventArgs e)
        {
            this.LblStatus.Text = "מתכונן לעדכון...";
            this.ProgressBar1.Value = 0;
        }

        private void FrmAlretixUpdater_Shown(object sender, EventArgs e)
        {
            Application.DoEvents();
            this.StartUpdate();
        }

        private void StartUpdate()
        {
            try
            {
                string[] commandLineArgs = Environment.GetCommandLineArgs();
                if (commandLineArgs.Length < 2)
                {
                    this.LblStatus.Text = "לא התקבלה כתובת להורדת העדכון";
                    return;
                }
                if (commandLineArgs.Length >= 5)
                {
                    this.updateUrl = commandLineArgs[1];
                    this.oldVersion = commandLineArgs[2];
                    this.newVersion = commandLineArgs[3];
                    this.storeName = commandLineArgs[4];
                }
                else
                {
                    this.LblStatus.Text = "לא התקבלו כל הפרמטרים לעדכון";
                    return;
                }
                this.tempFolder = Path.Combine(Path.GetTempPath(), "AlretixUpdater");
                this.zipPath = Path.Combine(this.tempFolder, "latest.zip");
                this.extractFolder = Path.Combine(this.tempFolder, "Extracted");
                Thread.Sleep(1000);
                if (Directory.Exists(this.tempFolder))
                {
                    Directory.Delete(this.tempFolder, true);
                }
                Directory.CreateDirectory(this.tempFolder);
                this.LblStatus.Text = "מוריד עדכון...";
                this.ProgressBar1.Value = 0;
                this.wc = new WebClient();
                this.wc.DownloadFileAsync(new Uri(this.updateUrl), this.zipPath);
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Exception ex2 = ex;
                this.LblStatus.Text = "העדכון נכשל";
                MessageBox.Show(ex2.Message, "שגיאה בעדכון", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                ProjectData.ClearProjectError();
            }
        }

        private void wc_DownloadProgressChanged(object sender, DownloadProgressChangedEventArgs e)
        {
            this.ProgressBar1.Value = e.ProgressPercentage;
            this.LblStatus.Text = "מוריד עדכון... " + Conversions.ToString(e.ProgressPercentage) + "%";
        }

        private void wc_DownloadFileCompleted(object sender, AsyncCompletedEventArgs e)
        {
            if (e.Error != null)
            {
                this.LblStatus.Text = "הורדת העדכון נכשלה";
                MessageBox.Show(e.Error.Message, "שגיאה בהורדה", MessageBoxButtons.OK, MessageBoxIcon.Hand);
            }
            else if (e.Cancelled)
            {
                this.LblStatus.Text = "ההורדה בוטלה";
            }
            else
            {
                this.LblStatus.Text = "ההורדה הסתיימה";
                this.ProgressBar1.Value = 100;
                this.ContinueInstall();
            }
        }

        private void ContinueInstall()
        {
            try
            {
                this.LblStatus.Text = "מחלץ קבצי עדכון...";
                Application.DoEvents();
                Directory.CreateDirectory(this.extractFolder);
                System.IO.Compression.ZipFile.ExtractToDirectory(this.zipPath, this.extractFolder);
                string path = Path.Combine(this.extractFolder, "BrabeLor.exe");
                if (!File.Exists(path))
                {
                    MessageBox.Show("קובץ BrabeLor.exe לא נמצא בחבילת העדכון.", "שגיאה", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                    return;
                }
                this.LblStatus.Text = "מעתיק קבצי עדכון...";
                Application.DoEvents();
                string[] files = Directory.GetFiles(this.extractFolder, "*.*", SearchOption.AllDirectories);
                for (int i = 0; i < files.Length; i++)
                {
                    string sourceFileName = files[i];
                    string fileName = Path.GetFileName(sourceFileName);
                    if (!fileName.Equals("AlretixUpdater.exe", StringComparison.OrdinalIgnoreCase))
                    {
                        string text = sourceFileName.Substring(this.extractFolder.Length).TrimStart(new char[]
                        {
                        '\\', '/'
                        });
                        string destFileName = Path.Combine(this.targetFolder, text);
                        string directoryName = Path.GetDirectoryName(destFileName);
                        if (!Directory.Exists(directoryName))
                        {
                            Directory.CreateDirectory(directoryName);
                        }
                        File.Copy(sourceFileName, destFileName, true);
                    }
                }
                this.WriteUpdateLog("הצליח");
                this.LblStatus.Text = "העדכון הותקן בהצלחה";
                Application.DoEvents();
                MessageBox.Show("העדכון הותקן בהצלחה.", "AlretixUpdater", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                string text2 = Path.Combine(this.targetFolder, "BrabeLor.exe");
                if (File.Exists(text2))
                {
                    Process.Start(text2);
                }
                Application.Exit();
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Exception ex2 = ex;
                this.LblStatus.Text = "העדכון נכשל";
                this.WriteUpdateLog("נכשל");
                MessageBox.Show(ex2.Message, "שגיאה בעדכון", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                ProjectData.ClearProjectError();
            }
        }

        private void WriteUpdateLog(string status)
        {
            try
            {
                using (MySql.Data.MySqlClient.MySqlConnection mySqlConnection = new MySql.Data.MySqlClient.MySqlConnection(this.MySqlconnectionString))
                {
                    mySqlConnection.Open();
                    string cmdText = "INSERT INTO tbl_update_log (update_date, store_name, windows_user, old_version, new_version, status) VALUES (NOW(), @store_name, @windows_user, @old_version, @new_version, @status)";
                    using (MySql.Data.MySqlClient.MySqlCommand mySqlCommand = new MySql.Data.MySqlClient.MySqlCommand(cmdText, mySqlConnection))
                    {
                        mySqlCommand.Parameters.AddWithValue("@store_name", this.storeName);
                        mySqlCommand.Parameters.AddWithValue("@windows_user", Environment.UserName);
                        mySqlCommand.Parameters.AddWithValue("@old_version", this.oldVersion);
                        mySqlCommand.Parameters.AddWithValue("@new_version", this.newVersion);
                        mySqlCommand.Parameters.AddWithValue("@status", status);
                        int num = mySqlCommand.ExecuteNonQuery();
                    }
                }
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Exception ex2 = ex;
                ProjectData.ClearProjectError();
            }
        }

        internal virtual Label LblStatus
        {
            get
            {
                return this._LblStatus;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                this._LblStatus = value;
            }
        }

        internal virtual ProgressBar ProgressBar1
        {
            get
            {
                return this._ProgressBar1;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                this._ProgressBar1 = value;
            }
        }
        private string updateUrl;
        private string tempFolder;
        private string zipPath;
        private string extractFolder;
        private string targetFolder;
        private string oldVersion;
        private string newVersion;
        private string storeName;
        private string MySqlconnectionString;

        [AccessedThroughProperty("LblStatus")]
        private Label _LblStatus;

        [AccessedThroughProperty("ProgressBar1")]
        private ProgressBar _ProgressBar1;

        private IContainer components;
    }
}
