/*
 * A named language entry with a device type and numeric ID; ToString returns Name.
 */
using System;

namespace Renriren.Device
{
    public class LanguageInfo
    {
        public string Name { get; set; }
        public DeviceType Type { get; set; }

        public int ID { get; set; }

        public override string ToString()
        {
            return Name;
        }
    }
}
