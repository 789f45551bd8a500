/*
 * A device kind that adds only an overridable Logging data object.
 */
namespace Renriren.Device
{
    public class Panel : Device
    {
        public virtual DeviceDataObject Logging { get; set; }

        public Panel()
        {

        }
    }
}
