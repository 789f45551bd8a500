using System;

namespace Renriren.Device
{
    /// <summary>
    /// Outcome of one SprintPro command: whether a reply came back, and the reply text.
    /// </summary>
    public class SprintProCommsResult
    {
        public bool RetVal { get; set; }
        public string DeviceResponse { get; set; }

        public SprintProCommsResult(bool retVal, string deviceResponse)
        {
            RetVal = retVal;
            DeviceResponse = deviceResponse;
        }
    }
}
