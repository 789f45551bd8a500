/*
 * A dialog that shows a read-only running log and mirrors the whole log to a file in the auto-save
 * logs folder after every appended message. The constructor writes a version line and a start-time
 * line, and each AppendMessage call adds a line on the UI thread and then calls WriteLogFile.
 * WriteLogFile prunes old .log files and rewrites this instance's single log file from the text
 * box lines. A user close only hides the dialog, so its text and log path last for the life of the
 * instance.
 */
using System;
using System.Drawing;
using System.Linq;
using System.Security.AccessControl;
using System.Security.Principal;
using System.Windows.Forms;
using System.IO;

namespace Renriren.Controls
{
	[global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
	public class dlgOutput : Dialog
	{
		//Form overrides dispose to clean up the component list.
        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            try
            {
                if (disposing && components != null)
                {
                    components.Dispose();
                }
            }
            finally
            {
                base.Dispose(disposing);
            }
        }
		
		//Required by the Windows Form Designer
		private System.ComponentModel.IContainer components;
		//NOTE: The following procedure is required by the Windows Form Designer
		//It can be modified using the Windows Form Designer.  
		//Do not modify it using the code editor.
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            txtOutput = new TextBox();
            stsStrip = new StatusStrip();
            scrVertical = new ScrollBar();
            pnlDialog.SuspendLayout();
            SuspendLayout();
            pnlDialog.Controls.Add(scrVertical);
            pnlDialog.Controls.Add(txtOutput);
            pnlDialog.Controls.Add(stsStrip);
            
            pnlDialog.Size = new Size(326, 240);
            pnlDialog.Controls.SetChildIndex(stsStrip, 0);
            pnlDialog.Controls.SetChildIndex(txtOutput, 0);
            pnlDialog.Controls.SetChildIndex(scrVertical, 0);
            //
            //txtOutput
            //
            txtOutput.BackColor = Color.WhiteSmoke;
            txtOutput.BorderStyle = BorderStyle.None;
            txtOutput.Dock = DockStyle.Fill;
            txtOutput.Font = new Font("Consolas", 12, GraphicsUnit.Pixel);
            txtOutput.ForeColor = Color.Black;
            txtOutput.Identifier = null;
            txtOutput.IsChanged = false;
            txtOutput.IsError = false;
            txtOutput.IsReadOnly = false;
            txtOutput.LicenseAction = LicenseManager.LicenseAction.None;
            txtOutput.LicenseType = LicenseManager.LicenseType.Standard;
            txtOutput.Location = new Point(0, 29);
            txtOutput.Margin = new Padding(0);
            txtOutput.Multiline = true;
            txtOutput.Name = "txtOutput";
            txtOutput.Prefix = null;
            txtOutput.ReadOnly = true;
            txtOutput.ScrollBars = ScrollBars.Vertical;
            txtOutput.Size = new Size(324, 187);
            txtOutput.Suffix = null;
            txtOutput.TabIndex = 1;
            //
            //stsStrip
            //
            stsStrip.BackColor = Color.FromArgb(Convert.ToInt32(Convert.ToByte(235)), Convert.ToInt32(Convert.ToByte(230)), Convert.ToInt32(Convert.ToByte(225)));
            stsStrip.Dock = DockStyle.Bottom;
            stsStrip.Font = new Font("Segoe UI", 12, GraphicsUnit.Pixel);
            stsStrip.Location = new Point(0, 216);
            stsStrip.Margin = new Padding(0);
            stsStrip.Message = "";
            stsStrip.Name = "stsStrip";
            stsStrip.Size = new Size(324, 22);
            stsStrip.TabIndex = 2;
            //
            //scrVertical
            //
            scrVertical.Control = txtOutput;
            scrVertical.Dock = DockStyle.Right;
            scrVertical.Location = new Point(306, 29);
            scrVertical.Name = "scrVertical";
            scrVertical.Orientation = ScrollBar.ScrollBarOrientation.Vertical;
            scrVertical.Size = new Size(18, 187);
            scrVertical.TabIndex = 3;
            scrVertical.Text = "ScrollBar1";
            scrVertical.Value = 0;
            
            //
            //dlgOutput
            //
            AutoScaleMode = AutoScaleMode.None;
            CancelButton = btnClose;
            ClientSize = new Size(326, 240);
            Font = new Font("Segoe UI", 12, GraphicsUnit.Pixel);
            HideCloseButton = false;
            Identifier = "Output";
            Image = null;
            Name = "dlgOutput";
            Text = "Output";
            TopMost = true;
            pnlDialog.ResumeLayout(false);
            pnlDialog.PerformLayout();
            ResumeLayout(false);
            FormClosing += dlgOutput_FormClosing;

        }

		internal TextBox txtOutput;
		internal StatusStrip stsStrip;
        internal ScrollBar scrVertical;
        
        /// <summary>
        /// Empty until the first WriteLogFile call builds a timestamped name, after which every
        /// later write goes to that same file.
        /// </summary>
        private string LogFilePath { get; set; } = "";

        public dlgOutput()
        {
            InitializeComponent();
            Image = AppGlobalsModule.DarkImage(My_Project.Resources.ic_forum_black_18dp);

            // Startup messages and InitStrings rely on AppSettings, so without settings the dialog
            // stays empty.
            if (AppGlobalsModule.AppSettings == null)
                return;

            InitStrings();

            AppendMessage(Application.ProductName + " " + Application.ProductVersion
                          + (AppGlobalsModule.MainForm.Beta ? " Beta" : ""), false);
            AppendMessage(AppGlobalsModule.LoadStr("LogStarted") + ": " + DateTime.Now, false);
        }

        /// <summary>
        /// When loadString is true, message is used as a resource key and replaced by LoadStr's
        /// result before it is shown.
        /// </summary>
        public void AppendMessage(string message, bool loadString = true)
        {
            if (txtOutput == null)
                return;

            // A separator goes in only when text already exists, so the first message does not
            // start with a blank line.
            if (string.IsNullOrEmpty(txtOutput.Text) == false)
            {
                // New line
                if (txtOutput.InvokeRequired)
                    txtOutput.Invoke(new AppendMessageInvoke(txtOutput.AppendText), Environment.NewLine);
                else
                    txtOutput.AppendText(Environment.NewLine);
            }
            
            // Load from resource.
            if (loadString)
                message = AppGlobalsModule.LoadStr(message);

            // Append and file write share one catch, so a failure in either is swallowed and the
            // caller sees nothing.
            try
            {
                if (txtOutput.InvokeRequired)
                    txtOutput.Invoke(new AppendMessageInvoke(txtOutput.AppendText), message);
                else
                    txtOutput.AppendText(message);

                // The whole text box is rewritten on every call, so the file always matches the
                // visible log.
                WriteLogFile();
            }
            catch (Exception e) { }
        }
        
        /// <summary>
        /// CloseOccurred is raised for every close attempt, whatever the reason.
        /// </summary>
        private void dlgOutput_FormClosing(object sender, FormClosingEventArgs e)
        {
            CloseOccurred?.Invoke(this, null);
            // A user close is cancelled and the dialog hidden, which keeps its text for the next
            // time it is shown.
            if (e.CloseReason == CloseReason.UserClosing)
            {
                Visible = false;
                e.Cancel = true;
            }
        }

        private void WriteLogFile()
        {
            string logsFolder = AppGlobalsModule.AppSettings.AutoSaveLogsFolder;
            FileInfo[] files = null;
            var directoryInfo = new DirectoryInfo(logsFolder);

            // The Everyone Modify rule is added only when the folder is created here, and any
            // failure to set it is ignored.
            if (Directory.Exists(logsFolder) == false)
            {
                DirectoryInfo dir = Directory.CreateDirectory(logsFolder);

                // Try to give read/write permissions
                try
                {
                    // Get a DirectorySecurity object that represents the 
                    // current security settings.
                    var dirSecurity = dir.GetAccessControl();

                    // Add the FileSystemAccessRule to the security settings. 
                    dirSecurity.AddAccessRule(new FileSystemAccessRule(
                        new SecurityIdentifier(WellKnownSidType.WorldSid, null),
                        FileSystemRights.Modify, 
                        InheritanceFlags.ContainerInherit | InheritanceFlags.ObjectInherit,
                        PropagationFlags.NoPropagateInherit, AccessControlType.Allow));

                    // Set the new access settings.
                    dir.SetAccessControl(dirSecurity);
                }
                catch (Exception e) { }
            }
            

            // Order by creation time
            files = directoryInfo.GetFiles("*.log");
            // Sorts ascending by creation time, so index 0 is the oldest file.
            Array.Sort(files, (x, y) => x.CreationTime.CompareTo(y.CreationTime));

            // Keep maximum no of log files
            if (files.Count() > AppGlobalsModule.AppSettings.MaxLogFiles)
            {
                // The loop runs from 0 through Count minus MaxLogFiles. With 12 files and a
                // maximum of 10, indices 0 to 2 are deleted, which are the three oldest.
                for (int i = 0; i <= files.Count() - AppGlobalsModule.AppSettings.MaxLogFiles; i++)
                {
                    files[i].Delete();
                }
            }

            // Colons and slashes are stripped from the current time's text so it can be used in a
            // file name. The result depends on the culture's date format.
            if (LogFilePath != null && string.IsNullOrEmpty(LogFilePath))
                LogFilePath = AppGlobalsModule.AppSettings.AutoSaveLogsFolder + "\\" + My.TheApplication.Application.Info.ProductName + "_" + DateTime.Now.ToString().Replace(":", "").Replace("/", "").Replace("\\", "") + ".log";

            // The file is opened without append, so each call replaces the whole previous content.
            using (StreamWriter outputFile = new StreamWriter(LogFilePath))
            {
                var lines = txtOutput.Lines;
                foreach (string line in lines)
                    outputFile.WriteLine(line);

                // Flush the stream to the file.
                outputFile.Flush();
            }
        }

        /// <summary>
        /// Matches AppendText's signature so the call can be marshalled through Invoke.
        /// </summary>
        private delegate void AppendMessageInvoke(string message);

        public event EventHandler<EventArgs> CloseOccurred;
	}
}
