/*
 * Declares a Channel subtype that adds no members and only passes its device to the base
 * constructor.
 */
namespace Renriren.Device
{
    public class T3Channel : Channel
    {
        public T3Channel(Device dev):base(dev)
        {
        }

    }
}
