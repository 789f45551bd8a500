/*
 * Row control that builds its designer layout, stores the passed device, then calls LoadDeviceInfo
 * once the device field is set.
 */
using Microsoft.VisualBasic;
using System.Windows.Forms;

namespace Renriren.Controls
{
    public partial class FleetItem
    {
        private Renriren.Device.Device Device;
        public FleetItem(Renriren.Device.Device dev)
        {
            InitializeComponent();
            Device = dev;
            LoadDeviceInfo();
        }

        private void LoadDeviceInfo()
        {
        }
    }
}
