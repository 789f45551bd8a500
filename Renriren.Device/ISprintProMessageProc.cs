using System;
using System.Collections.Concurrent;
using System.Linq;
using System.Threading;
using Renriren.Device;


namespace Renriren.Device
{
    /// <summary>
    /// Serial message channel to a SprintPro handheld. The lock from GetSprintProCommsLock should
    /// be held by outside callers, so their traffic does not interleave with RunComms.
    /// </summary>
    public interface ISprintProMessageProc
    {
        // SprintPRO asynchronous event handling. These events will probably
        // only be processed by a windows application, such as TemprecVW.
        event ChangedConnectionHandler SprintProDeviceConnected;
        /// <summary>
        /// Raised on connect and disconnect. Handlers take no arguments, so they read
        /// ConnectedToSprintProDevice to learn the new state.
        /// </summary>
        event ChangedConnectionHandler SprintProDeviceDisconnected;

        object GetSprintProCommsLock { get; }  //Sprint Comms Lock function to expose for external SprintPro callers

        //Properties

        bool ConnectedToSprintProDevice { get; set; }
        bool ConnectedToOtherDevice { get; set; }

        bool OpenCOMPort();

        void CloseCOMPort();

        //Methods
        void RunComms();

        /// <summary>
        /// The token source lets a caller cancel verification while it waits for the device.
        /// </summary>
        bool VerifySprintProDevice(CancellationTokenSource src);

        void CloseProgram();

        //SprintPro specific ....

        bool PcControlReady { get; set; }

        /// <summary>
        /// Used by Pump/Pass through only.
        /// This function requests a message and returns immediately, with no checksum. The key is then printed
        /// on the log as "/DTH/KEY/<key>", and is used by the calling thread to retrieve the response.
        /// </summary>
        /// <param name="key">5 character Key used to retrieve message.</param>
        /// <returns>[string] Unusable String for DTH followed by 5 character Key for retrieval</returns>
        string RequestMessage(string key);

        /// <summary>
        /// Performs same function as 'RequestMessage' except the returned key is created from a subset
        /// of the received message, rather than the message as a whole.
        /// Such as "$COMMAND_?,PUMPE?*>002D$" - RequestMessageWithoutKey("$COMMAND_?,PUMPE?*>") - the last nonce and xor checksum are stripped out off before inclusion in the KEY processing.
        /// This function requests a message and returns immediately, with no checksum. The key is then printed
        /// on the log as "/DTH/KEY/<key>", and is used by the calling thread to retrieve the response.
        /// </summary>
        /// <param name="key">5 character Key used to retrieve message.</param>
        /// <returns>[string] Unusable String for DTH followed by 5 character Key for retrieval</returns>
        string RequestMessageWithoutKey(string key);

        /// <summary>
        /// Used by Pump/Pass through only.
        /// </summary>
        /// <param name="message">Message to go to Direct to Host</param>
        // To be used by Calling function, exposed through dynamic interface
        void SendMessageViaPump(string message, out string key, int ExpectedResponseDelayms = 50);
        /// <summary>
        /// Sends without waiting. Use TalkToDevice when a reply is needed.
        /// </summary>
        void SendMessage(string message);

        /// <summary>
        /// Gets that message, within or after a response, ignoring the nonce and checksum
        /// </summary>
        /// <param name="message">The source message to process</param>
        /// <returns>The actual or contained message from within the message</returns>
        string RetrieveMainMessageFromMessageResponse(string message);


        /// <summary>
        /// Used by Pump/Pass through only.
        /// </summary>
        /// <returns>Returns response if no exception is thrown. Add a log if we want to retreive command from log.</returns>
        ConcurrentDictionary<string, string>  GetMessages();
        /// <summary>
        /// Returns false when the configuration could not be written.
        /// </summary>
        bool WriteConfiguration(string s1, string s2);
        bool IsDeviceThere();   // Called by Flashnew program

        //Properties
        string DeviceName { get; }   // Called by Flashnew program
        /// <summary>
        /// Log access works through a cursor: InitLogIterator first, then NextLog and PrevLog move
        /// it, and ReadLog reads at it or at a given index.
        /// </summary>
        string InitLogIterator();
        int LogCount();
        string NextLog();
        string PrevLog();
        string ReadLog();
        string DisconnectMessageProc();
        string ReadLog(int index);
        /// <summary>
        /// Waits about ExpectedResponseDelayms (50 ms by default) for a reply, so slow commands
        /// need a bigger delay.
        /// </summary>
        string TalkToDevice(string MessageToWrite, int ExpectedResponseDelayms = 50);
   
      }
}
