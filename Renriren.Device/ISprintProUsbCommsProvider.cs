/*
 * Exposes a running flag, USB port and device name lookups, and program shutdown.
 */
namespace Renriren.Device
{
    public interface ISprintProUsbCommsProvider
    {
        bool Running { get; set; }

        string ProvideUsbPortName();

        string ProvideDeviceName();  // Called by Flashnew program

        void CloseProgram();
    }



}
