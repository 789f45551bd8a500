/*
 * Lets the user pick a .cdil firmware file, checks it with the Reprogrammer against the active
 * device, and then writes it to the device on a background worker. The Reprogrammer is created in
 * the constructor, and its ProgressReport event is wired through the Reprogrammer property setter.
 * Each report is forwarded through bgwProgram, so the control updates happen in ProgressChanged.
 * Program stays disabled until a parse returns IsValid, and inputs stay locked while a run is in
 * progress. Closing goes through a second worker that reads from the device before the dialog
 * shuts.
 */
using System.Windows.Forms;
using System;
using Microsoft.VisualBasic;
using Renriren.Device;
using System.IO;
using Microsoft.VisualBasic.CompilerServices;

namespace Renriren.Controls
{
    public partial class dlgReprogramming
    {
        #region "EVENTS"

        /// <summary>
        /// Applies the localized strings and theme colours. The output box is made read-only
        /// because it is only a log written by the handlers below.
        /// </summary>
        private void dlgReprogramming_Load(object sender, EventArgs e)
        {
            InitStrings();
            txtOutput.ForeColor = AppGlobalsModule.ActiveColourTheme.ForeGround;
            txtOutput.BackColor = AppGlobalsModule.ActiveColourTheme.BackGround;
            txtOutput.ReadOnly = true;

            lblWarning.ForeColor = AppGlobalsModule.ActiveColourTheme.ErrorText;
            lblWarning.Visible = false;

            // RecoveryMode decides, at the end of a run, whether the Close, file and OK controls
            // are unlocked again; it starts out false here.
            Reprogrammer.RecoveryMode = false;
        }

        #endregion

        #region "PARSING"

        /// <summary>
        /// Re-validates on every edit of the path. Program is disabled and the output hidden first,
        /// so a path changed after a valid parse never leaves Program enabled. A missing file, or a
        /// name not ending in .cdil, stops here with no message. The name is compared in lower
        /// case, so .CDIL also passes.
        /// </summary>
        private void txtFile_TextChanged(object sender, EventArgs e)
        {
            btnProgram.Enabled = false;
            txtOutput.Visible = false;

            if (File.Exists(txtFile.Text))
            {
                if (txtFile.Text.ToLower().EndsWith(".cdil"))
                {
                    txtOutput.Clear();
                    txtOutput.Visible = true;

                    // Only IsValid enables Program. The other listed results print a localized
                    // reason, and any unlisted result leaves just this parsing line.
                    txtOutput.AppendText(AppGlobalsModule.LoadStr("Reprog_Parsing") + Environment.NewLine);

                    // Run the parser and display the results
                    switch (Reprogrammer.Parse(txtFile.Text, AppGlobalsModule.ActiveDevice.Identifier))
                    {
                        case Reprogrammer.ReprogResult.IsValid:
                            {
                                txtOutput.AppendText( AppGlobalsModule.LoadStr("Device") + ": " + Reprogrammer.FileDevice + Environment.NewLine);
                                txtOutput.AppendText( AppGlobalsModule.LoadStr("Version") + ": " + Reprogrammer.FileVersion + Environment.NewLine);
                                btnProgram.Enabled = true;
                                break;
                            }
                        case Reprogrammer.ReprogResult.BadHeader:
                            {
                                txtOutput.AppendText( AppGlobalsModule.LoadStr("BadHeader") + Environment.NewLine);
                                break;
                            }
                        case Reprogrammer.ReprogResult.IncorrectDevice:
                            {
                                txtOutput.AppendText( AppGlobalsModule.LoadStr("IncorrectDevice") + Environment.NewLine);
                                break;
                            }
                        case Reprogrammer.ReprogResult.FileCorrupted:
                            {
                                txtOutput.AppendText( AppGlobalsModule.LoadStr("FileCorrupted") + Environment.NewLine);
                                break;
                            }
                    }
                }
            }
        }

        #endregion

        #region "BUTTON CLICK"

        private void btnFile_Click(object sender, EventArgs e)
        {
            if (dlgOpen.ShowDialog() == DialogResult.OK)
                txtFile.Text = dlgOpen.FileName;
        }

        /// <summary>
        /// Locks every input, including the base dialog's close button, before the run starts, so
        /// the path and the dialog can't change mid-write. bgwProgram_RunWorkerCompleted unlocks
        /// them again.
        /// </summary>
        private void btnProgram_Click(object sender, EventArgs e)
        {
            btnClose.Enabled = false;
            btnFile.Enabled = false;
            btnOK.Enabled = false;
            btnProgram.Enabled = false;
            txtFile.ReadOnly = true;

            prgReprogram.Visible = true;
            txtOutput.Visible = true;
            lblWarning.Visible = true;

            // RunWorkerAsync throws InvalidOperationException if the worker is already running,
            // hence the IsBusy check.
            if (bgwProgram.IsBusy == false)
            {
                bgwProgram.RunWorkerAsync();
            }
        }
        #endregion

        #region "REPROGRAMMING"

        /// <summary>
        /// Runs off the UI thread. The boxed ReprogResult returned here is read back in
        /// bgwProgram_RunWorkerCompleted.
        /// </summary>
        private void bgwProgram_DoWork(object sender, System.ComponentModel.DoWorkEventArgs e)
        {
            e.Result = Reprogrammer.PerformReprogram(Convert.ToInt32(AppGlobalsModule.MainForm.Type), AppGlobalsModule.ActiveDevice);
        }

        /// <summary>
        /// Bridges Reprogrammer events into bgwProgram, with the ID string carried in UserState.
        /// ReportProgress needs WorkerReportsProgress, which the designer sets; without it this
        /// call throws.
        /// </summary>
        private void Reprogrammer_ProgressReport(object sender, Reprogrammer.ProgressReportEventArgs e)
        {
            bgwProgram.ReportProgress(e.Percent, e.IDString);
        }

        /// <summary>
        /// A report carries either a percentage or a message. With a null UserState, only the bar
        /// moves. Otherwise the percentage is ignored, and the state is used as a string-table key
        /// whose LoadStr text is appended as a line.
        /// </summary>
        private void bgwProgram_ProgressChanged(object sender, System.ComponentModel.ProgressChangedEventArgs e)
        {
            // Display the progress bar
            if (e.UserState == null)
                prgReprogram.Value = e.ProgressPercentage;
            else
            {
                txtOutput.AppendText(AppGlobalsModule.LoadStr(Conversions.ToString(e.UserState)) + Environment.NewLine);
            }
        }

        private void bgwProgram_RunWorkerCompleted(object sender, System.ComponentModel.RunWorkerCompletedEventArgs e)
        {
            // Error is checked first because reading Result after the worker threw raises an
            // exception. Any exception is shown as TimeoutError, which prints Failed. Results not
            // listed below, such as IsValid, print nothing.
            switch (e.Error != null ? Reprogrammer.ReprogResult.TimeoutError : (Reprogrammer.ReprogResult)e.Result)
            {
                case Reprogrammer.ReprogResult.Complete:
                    {
                        txtOutput.AppendText(AppGlobalsModule.LoadStr("Reprog_Restarting") + Environment.NewLine);
                        txtOutput.AppendText(AppGlobalsModule.LoadStr("Completed") + Environment.NewLine);
                        break;
                    }
                case Reprogrammer.ReprogResult.TimeoutError:
                    {
                        txtOutput.AppendText( AppGlobalsModule.LoadStr("Failed") + Environment.NewLine);
                        break;
                    }
                case Reprogrammer.ReprogResult.RecoveryRequired:
                    {
                        txtOutput.AppendText( AppGlobalsModule.LoadStr("RecoveryRequired") + Environment.NewLine);
                        break;
                    }
                case Reprogrammer.ReprogResult.Unrecoverable:
                    {
                        txtOutput.AppendText( AppGlobalsModule.LoadStr("Failed") + Environment.NewLine);
                        txtOutput.AppendText("Unrecoverable.  Return device to Renriren." + Environment.NewLine);
                        break;
                    }
            }

            // If the run left RecoveryMode set, Close, file selection and OK stay disabled, so the
            // dialog can only be used to program again. Program itself is re-enabled in every
            // case.
            if (Reprogrammer.RecoveryMode == false)
            {
                btnClose.Enabled = true;
                btnFile.Enabled = true;
                btnOK.Enabled = true;
                txtFile.ReadOnly = false;
            }

            btnProgram.Enabled = true;
            lblWarning.Visible = false;
        }

        #endregion

        #region "EXIT PROGRAMMING"

        /// <summary>
        /// Disables the whole form until bgwExit finishes, which stops repeated clicks while the
        /// device read is pending. bgwExit_RunWorkerCompleted re-enables it.
        /// </summary>
        private void btnOK_Click(object sender, EventArgs e)
        {
            Enabled = false;

            if (bgwExit.IsBusy == false)
            {
                bgwExit.RunWorkerAsync();
            }
        }

        private void bgwExit_DoWork(object sender, System.ComponentModel.DoWorkEventArgs e)
        {
            // The return value of this read is later passed through Convert.ToBoolean to decide
            // whether to close without asking.
            e.Result = AppGlobalsModule.ActiveDevice.Read(1, 8);
        }

        private void bgwExit_RunWorkerCompleted(object sender, System.ComponentModel.RunWorkerCompletedEventArgs e)
        {
            Enabled = true;

            bool exit = false;

            // A true read result closes the dialog at once. Otherwise, or after a failed read, the
            // user is asked to turn the device on: Yes closes anyway, and No keeps the dialog open.
            if (e.Error == null && Convert.ToBoolean(e.Result))
            {
                exit = true;
            }
            else if (AppGlobalsModule.RenrirenMessageBox(AppGlobalsModule.LoadStr("TurnDeviceOn"), "Default", MessageBoxButtons.YesNo) == DialogResult.Yes)
            {
                exit = true;
            }

            if (exit)
            {
                Close();
            }
        }

        #endregion
    }
}
