/*
 * Runs a single Modbus read or write against the active device from a dialog, with the device call
 * made off the UI thread. A click on Execute copies the register, word count, type choices and
 * typed value into fields, then starts the background worker with the Read radio state as its
 * argument. The worker calls Read or Write, and each leaves one line of text in Result. The
 * completion handler appends that line, or any exception the worker threw, to the output box.
 * Loading closes the dialog at once when there is no active device or the device is virtual.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using static Renriren.Device.AppGlobals;

namespace Renriren.Controls
{
    public partial class dlgModbus
    {
        /// <summary>
        /// Snapshot of the inputs, filled by Init on the UI thread before each run and only read by
        /// the worker while it is busy.
        /// </summary>
        private int Address;
        private int Count;
        private string ReturnType;
        private string WriteType;
        private string Value;
        /// <summary>
        /// Written by the worker and read by the completion handler, which BackgroundWorker raises
        /// after DoWork has returned, so the two never use it at the same time.
        /// </summary>
        private string Result;

        public dlgModbus() : base()
        {
            InitializeComponent();
        }

        private void dlgModbus_Load(object sender, EventArgs e)
        {
            if (AppGlobalsModule.ActiveDevice == null)
            {
                _ = AppGlobalsModule.RenrirenMessageBox("No active device...");
                Close();
                return;
            }

            if (AppGlobalsModule.ActiveDevice.IsVirtual)
            {
                _ = AppGlobalsModule.RenrirenMessageBox("Active device is virtual...");
                Close();
                return;
            }

            InitStrings();
            lblHeader.ForeColor = AppGlobalsModule.ActiveColourTheme.ForeGround;
            txtOutput.ForeColor = AppGlobalsModule.ActiveColourTheme.ForeGround;
            txtOutput.BackColor = AppGlobalsModule.ActiveColourTheme.BackGround;
            txtOutput.ReadOnly = true;
            // Both combo boxes start on "String", so an unchanged read decodes the words as text.
            cmbData.SelectedItem = "String";
            cmbReturn.SelectedItem = "String";
        }

        private void btnExecute_Click(object sender, EventArgs e)
        {
            // Fields are captured on the UI thread here because the worker thread reads them. This
            // runs only after the busy check, so a click while busy leaves the values the
            // running job is using untouched.
            if (!bgwModbus.IsBusy)
            {
                Init();
                bgwModbus.RunWorkerAsync(radRead.Checked);
            }
            else
                txtOutput.AppendText(Environment.NewLine + "Already busy...");
        }

        private void Init()
        {
            Address = Convert.ToInt32(nudRegister.Value);
            Count = Convert.ToInt32(nudCount.Value);
            ReturnType = Convert.ToString(cmbReturn.SelectedItem);
            WriteType = Convert.ToString(cmbData.SelectedItem);
            Value = txtValue.Text;
        }

        private void Read()
        {
            // Read returns false on a Modbus failure, and the message of the device's last Modbus
            // exception then becomes the result instead of decoded data.
            if (AppGlobalsModule.ActiveDevice.Read(Address, Count))
            {
                switch (ReturnType)
                {
                    case "Int16":
                        Result = Int16FromBytes(AppGlobalsModule.ActiveDevice.MBComms.ResultBytes, 0).ToString();
                        break;

                    case "UInt16":
                        Result = UInt16FromBytes(AppGlobalsModule.ActiveDevice.MBComms.ResultBytes, 0).ToString();
                        break;

                    case "Int32":
                        Result = Int32FromBytes(AppGlobalsModule.ActiveDevice.MBComms.ResultBytes, 0, true).ToString();
                        break;

                    case "UInt32":
                        Result = UInt32FromBytes(AppGlobalsModule.ActiveDevice.MBComms.ResultBytes, 0).ToString();
                        break;

                    case "String":
                        // Each register word is two bytes, so a word count of 3 decodes 6 bytes of
                        // text.
                        Result = StringFromBytes(AppGlobalsModule.ActiveDevice.MBComms.ResultBytes, 0, Count * 2, true);
                        break;

                    case "Float":
                        Result = FloatFromBytes(AppGlobalsModule.ActiveDevice.MBComms.ResultBytes, 0).ToString();
                        break;

                    case "Byte Array":
                        Result = string.Join(", ", AppGlobalsModule.ActiveDevice.MBComms.ResultBytes);
                        break;
                    // Bytes are written in hex without padding, so bytes 10, 5 and 255 give "A 5
                    // FF ".
                    case "Hex Array":
                        Result = "";
                        foreach (var x in AppGlobalsModule.ActiveDevice.MBComms.ResultBytes)
                        {
                            Result += x.ToString("X") + " ";
                        }
                        break;
                }
            }
            else
                LogModbusError();
        }

        private void Write()
        {
            // The String case keeps this buffer sized from the word count, while each numeric case
            // replaces it with a 2 or 4 byte array. A count of 4 therefore writes 8 bytes for a
            // string but only 4 bytes for an Int32.
            var Bytes = new byte[Count * 2];

            try
            {
                switch (WriteType)
                {
                    case "Int16":
                        Bytes = new byte[2];
                        AddInt16ToArray(ref Bytes, 0, short.Parse(Value));
                        break;
                    case "UInt16":
                        Bytes = new byte[2];
                        AddUInt16ToArray(ref Bytes, 0, ushort.Parse(Value), false);
                        break;
                    case "Int32":
                        Bytes = new byte[4];
                        AddInt32ToArray(ref Bytes, 0, int.Parse(Value), false);
                        break;
                    case "UInt32":
                        Bytes = new byte[4];
                        AddUInt32ToArray(ref Bytes, 0, uint.Parse(Value), false);
                        break;
                    case "String":
                        AddStringToArray(ref Bytes, 0, Value, false);
                        break;
                    case "Float":
                        Bytes = new byte[4];
                        AddFloatToArray(ref Bytes, 0, float.Parse(Value), false);
                        break;
                }
            }
            catch (System.Exception)
            {
                Result = "Failed to parse value";
                return;
            }

            if (AppGlobalsModule.ActiveDevice.Write(Address, Bytes))
                Result = "Wrote " + Value + " to register " + Address;
            else
                LogModbusError();
        }

        private void LogModbusError()
        {
            Result = AppGlobalsModule.ActiveDevice.MBComms.LastModbusException.Message;
        }

        private void bgwModbus_DoWork(object sender, DoWorkEventArgs e)
        {
            // The argument is the Read radio's Checked state captured at click time, so true reads
            // and false writes.
            if (Convert.ToBoolean(e.Argument))
                Read();
            else
                Write();
        }

        private void bgwModbus_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            // An exception thrown inside Read or Write, including one from the device calls, is
            // caught by BackgroundWorker and arrives here as e.Error.
            if (e.Error != null)
                txtOutput.AppendText(Environment.NewLine + e.Error.Message);
            else
                txtOutput.AppendText(Environment.NewLine + Result);
        }

        private void btnClear_Click(object sender, EventArgs e)
        {
            txtOutput.Text = "";
        }
    }
}
