/*
 * A Device subclass that adds a StallCurrent value; its GetIDData returns the base result
 * unchanged.
 */
using System.Runtime;

namespace Renriren.Device
{
    public class FGA : Device
    {
        public float StallCurrent { get; set; }

        public override bool GetIDData()
        {
            if (!base.GetIDData())
            {
                return false;
            }

            return true;
        }

        private enum FGA_RESULT
        {
            OK = 0,
            BUSY = 1,
        }


    }
}
