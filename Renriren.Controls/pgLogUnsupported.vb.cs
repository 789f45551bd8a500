/*
 * Shows a single centred message on the log page when logging is unavailable, choosing its text in
 * Init from the active device's state.
 */
namespace Renriren.Controls
{
    public partial class pgLogUnsupported
    {
        public pgLogUnsupported()
        {
            InitializeComponent();
        }
        public override void Init()
        {
            // Null is checked first because the next branch reads IsVirtual.
            if (AppGlobalsModule.ActiveDevice is null)
            {
                AppGlobalsModule.LoadStr(lblUnsupported, "NoActiveDevice");
            }
            else if (AppGlobalsModule.ActiveDevice.IsVirtual)
            {
                AppGlobalsModule.LoadStr(lblUnsupported, "CannotRetrieveDatabase");
            }
            else
            {
                AppGlobalsModule.LoadStr(lblUnsupported, "ActiveDeviceNoLogging");
            }
        }
    }
}
