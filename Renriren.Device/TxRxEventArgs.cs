/*
 * Event data carrying one TxRxState value set by the constructor.
 */
using System;

namespace Renriren.Device
{
    public class TxRxEventArgs : EventArgs
    {
        public TxRxState State;

        public TxRxEventArgs(TxRxState state)
        {
            State = state;
        }
    }
}
