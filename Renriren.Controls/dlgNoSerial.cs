/*
 * Lets the user give a serial to a device that has none: Save copies the text into Device.Serial
 * and writes it on bgwSerial, whose completion either closes the dialog or shows the error and
 * re-enables Save.
 */
using System;
using Microsoft.VisualBasic;
using System.Windows.Forms;

using Renriren.Device;

namespace Renriren.Controls
{
    public partial class dlgNoSerial
    {
        private Renriren.Device.Device Device;

        public dlgNoSerial(Renriren.Device.Device dev)
        {
            InitializeComponent();
            InitStrings();
            Device = dev;
        }

        private void txtSerial_TextChanged(object sender, EventArgs e)
        {
            // An empty box keeps Save disabled, so an empty serial is never written.
            btnSave.Enabled = txtSerial.Text.Length > 0;
        }

        private void btnSave_Click(object sender, EventArgs e)
        {
            // Disabling first stops a second click from calling RunWorkerAsync while the worker is
            // still busy.
            btnSave.Enabled = false;
            Device.Serial = txtSerial.Text;
            bgwSerial.RunWorkerAsync();
        }

        private void bgwSerial_DoWork(object sender, System.ComponentModel.DoWorkEventArgs e)
        {
            // Only XgardIQDisplay devices are written; for other types nothing happens and the
            // dialog simply closes.
            switch (Device.Type)
            {
                case DeviceType.XgardIQDisplay:
                    var iqd = (IQDisplay)Device;
                    iqd.IQDisplayConfiguration.SerialNumber = iqd.Serial;
                    iqd.IQDisplayConfiguration.WriteToDevice(null, null);
                    break;
            }
        }

        private void bgwSerial_RunWorkerCompleted(object sender, System.ComponentModel.RunWorkerCompletedEventArgs e)
        {
            if (e.Error != null)
            {
                MessageBox.Show(e.Error.Message);
                // The dialog stays open so the user can retry.
                btnSave.Enabled = txtSerial.Text.Length > 0;
                return;
            }
            Close();
        }

        private void btnCancel_Click(object sender, EventArgs e)
        {
            Close();
        }
    }
}
