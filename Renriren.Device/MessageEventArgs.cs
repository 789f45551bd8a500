/*
 * Event data carrying one text message set by the constructor.
 */
using System;

namespace Renriren.Device
{
    public class MessageEventArgs : EventArgs
    {
        public string Message;

        public MessageEventArgs(string msg)
        {
            Message = msg;
        }
    }
}
