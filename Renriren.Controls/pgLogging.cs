using System.Windows.Forms;
using Renriren.Device;

namespace Renriren.Controls
{
    public partial class pgLogging
    {
        /// <summary>
        /// The Database tab always holds the stored-log list; the Device tab holds the device log
        /// page only for a real active device that supports event logging, and otherwise the page
        /// that says why there is nothing to read. Each Init reloads the stored logs.
        /// </summary>
        public override void Init()
        {
            base.Init();

            if (!tpDatabase.Controls.Contains(DatabasePage))
            {
                DatabasePage.Dock = DockStyle.Fill;
                tpDatabase.Controls.Add(DatabasePage);
            }

            Page devicePage = UnsupportedPage;
            if (Device != null && !Device.IsVirtual && Device.SupportsFeature(FeatureType.EventLogging))
                devicePage = DevicePage;

            tpDevice.Controls.Clear();
            devicePage.Dock = DockStyle.Fill;
            tpDevice.Controls.Add(devicePage);
            devicePage.SetDevice(Device);
            devicePage.Init();

            DatabasePage.Init();
        }
    }
}
