/*
 * Four states, numbered from OK at 0 to Fault at 3.
 */
namespace Renriren.Device
{
    public enum Status
    {
        OK,
        Nag,
        Warning,
        Fault
    }
}
