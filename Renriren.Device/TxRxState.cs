/*
 * Defines five transfer states, and gives each later name the value of one of them.
 */
namespace Renriren.Device
{
    public enum TxRxState
    {
        None,
        Read,
        Write,
        ReadError,
        WriteError,
        /// <summary>
        /// Aliases share values, so ReadFailed equals ReadError (3), and the two cannot be told
        /// apart.
        /// </summary>
        ReadFailed = ReadError,
        WriteFailed = WriteError,
        Disabled = None,
        RxRx = Read,
        TxTx = Write,
        RxTx = ReadError,
        TxRx = WriteError
    }
}
