/*
 * Drives a serial-attached device at 115200 baud, 8 data bits, no parity and one stop bit, and
 * turns its text replies into log, count and configuration results. Two paths share the one port.
 * SendMessageViaPump and TalkToDevice write a command, sleep and read whatever has arrived.
 * SendMessage instead feeds messagesOut to a background output loop, and an input loop files
 * prompt-terminated replies into messagesIn under their bracketed tag, where the RequestMessage
 * family takes each one out once. The programRunning flag keeps both loops alive, and
 * currentCommand, written by the output loop, lets the input loop skip echoed commands. A port
 * must be assigned through a constructor, InitialiseComPort or OpenCOMPort before
 * VerifySprintProDevice or any exchange; CloseProgram tears everything down and nulls the port,
 * after which IsConnected reports false.
 */
namespace Renriren.Device
{
    using System;
    using System.Collections.Concurrent;
    using System.Collections.Generic;
    using System.Linq;
    using System.Text;
    using System.Management;
    using System.Text.RegularExpressions;
    using System.Threading.Tasks;
    using System.IO.Ports;
    using System.Threading;
    using System.Timers;

    /// <summary>
    /// Every method works on the single sprintProPort field, so replacing it in InitialiseComPort
    /// or nulling it in CloseProgram changes the port for the pump path and the background loops at
    /// once.
    /// </summary>
    public class SprintProMessageProc : ISprintProMessageProc
    {
        /// <summary>
        /// Handed out by GetSprintProCommsLock; the log methods hold it around TalkToDevice so that
        /// two callers cannot interleave their writes and reads on the port.
        /// </summary>
        private object SprintProCommsLock = new object();
        /// <summary>
        /// Result of LogCount for a busy or blank reply; it equals the not-connected result, so
        /// callers see -1 for both.
        /// </summary>
        private const int busy = -1;
        private const int baudRate = 115200;
        private const StopBits stopBits = StopBits.One;
        private const Parity parity = Parity.None;
        private const int dataBits = 8;
        private string sprintProPortName;
        private SerialPort sprintProPort = null;
        private const string SprintProProduct = "PID_8BCD";
        private string deviceName = string.Empty;
        private const string NoLogsFound = "LogNotFound";
        /// <summary>
        /// Marks the end of a reply for the verification probe, the input loop and
        /// SendMessageViaPump alike.
        /// </summary>
        private const char EndPrompt = '>';
        private List<string> portList = new List<string>();
        /// <summary>
        /// The output and input loops run only while this is true. The default constructor and
        /// RunComms set it, the port and port-name constructors leave it false, and Restart and
        /// CloseProgram clear it.
        /// </summary>
        private bool programRunning;
        /// <summary>
        /// Backing field for SprintProMessageProcAccess.
        /// </summary>
        private static SprintProMessageProc sprintProMessageProc;
        private Mutex mut1 = new Mutex();

        private Task sprintProDeviceCommsTask;
        private CancellationToken cancellationTokenMessage;
        /// <summary>
        /// Replaced by RunComms and cancelled by CloseCOMPort and CloseProgram; it is null until
        /// RunComms has run, hence the null-conditional calls.
        /// </summary>
        private CancellationTokenSource cts_SprintProRunCommsTask;
        private Task sprintProDeviceOutputCommunicationsTask;
        private Task sprintProDeviceInputCommunicationsTask;
        private const string TAG = "SprintProMessageProc.cs:    ";
        private int messageIndex;

        private String resultantLine = string.Empty;

        private List<string> wordsToIgnore = new List<string>()
        {
                                "temp",
                                "pressure",
                                "gas",
                                "sensor",
                                "sys info",
                                "Sprint Pro",
                                "sys prod get",
                                "sys serial",
                                "pump",
                                "adc",
                                "check",
                                "log init",
                                "log catalog num",
                                "log",
                                "log next",
                                "log prev",
                                "log del",
                                "log read"
                            };

        /// <summary>
        /// Filled by SendMessage and drained by the output loop; CheckMessagesForResponse searches
        /// it for entries that have not been sent yet.
        /// </summary>
        private ConcurrentQueue<string> messagesOut = new ConcurrentQueue<string>();
        /// <summary>
        /// Maps a bracketed tag to the comma-joined lines of one reply. Entries are added with
        /// TryAdd, so the first reply stored under a tag stays until a Request method or
        /// RemoveMessagesOfPtype takes it out.
        /// </summary>
        private ConcurrentDictionary<string, string> messagesIn = new ConcurrentDictionary<string, string>();

        /// <summary>
        /// Lines of the reply the input loop is gathering; cleared only when a prompt line is
        /// stored successfully.
        /// </summary>
        private string currentMessage = "";
        /// <summary>
        /// Last command written by the output loop; the input loop treats lines containing it as
        /// echoes.
        /// </summary>
        private string currentCommand = "";

        /// <summary>
        /// Replaced by InitialiseComPort and set to null by CloseProgram.
        /// </summary>
        private ISprintProUsbCommsProvider sprintProUsbCommsProvider = new SprintProUsbCommsProvider();
        private bool connectedToOtherDevice = false;
        private bool connectedToSprintProDevice = false;
        /// <summary>
        /// Cancelled by DisconnectMessageProc, Restart, CloseProgram and a failed output loop; no
        /// method here replaces it, so once cancelled it stays cancelled.
        /// </summary>
        private CancellationTokenSource cancellationCalibrationProcessingSourceMessage = new CancellationTokenSource();

        private bool pcControlReady = false;
        /// <summary>
        /// Set by InitialiseComPort once the port lookup has run, whether or not it found a port.
        /// </summary>
        private bool comPortInitialised = false;

        public event ChangedConnectionHandler SprintProDeviceDisconnected;
        public event ChangedConnectionHandler SprintProDeviceConnected;

        #region Constructors

        /// <summary>
        /// Used by the singleton accessor; it is the only constructor that starts with
        /// programRunning set.
        /// </summary>
        public SprintProMessageProc()
        {
            // Default constructor
            programRunning = true;

        }

        /// <summary>
        /// The given port is used as it is: OpenCOMPort applies the baud rate and framing only when
        /// it has to create the port itself.
        /// </summary>
        public SprintProMessageProc(SerialPort port)
        {
            sprintProPort = port;
            
        }

        /// <summary>
        /// OpenCOMPort later builds the port from this name.
        /// </summary>
        public SprintProMessageProc(string port)
        {
            sprintProPortName = port;
        }

        #endregion


        #region Com port handling

        /// <summary>
        /// Opens the comm port
        /// </summary>
        public bool OpenCOMPort()
        {
            bool success = true;

            try
            {
                // Only a missing port object is built from the constants and sprintProPortName; an
                // existing one keeps its own settings. A null name makes the PortName assignment
                // throw, which ends in the catch below.
                if (sprintProPort == null)
                {
                    // Only worry about adjusting the settings if it isn't connected
                    sprintProPort = new SerialPort();
                    sprintProPort.BaudRate = baudRate;
                    sprintProPort.StopBits = stopBits;
                    sprintProPort.Parity = parity;
                    sprintProPort.DataBits = dataBits;
                    sprintProPort.PortName = sprintProPortName;
                }

                // An already open port is left alone, so a second call simply returns true.
                if (!sprintProPort.IsOpen)
                {
                    // Open the port
                    sprintProPort.Open();
                }
            }

            catch (Exception)
            {
                // Any failure, such as a missing name or a port held elsewhere, gives false with
                // nothing logged.
                return false;
            }
            return success;
        }

        /// <summary>
        /// Closes the comm port
        /// </summary>
        public void CloseCOMPort()
        {
            try
            {
                // Stops any work tied to the RunComms token first. The port object is closed but
                // kept, so OpenCOMPort can reopen it with the same settings; all exceptions are
                // swallowed.
                this.cts_SprintProRunCommsTask?.Cancel();

                // Close the port
                if (sprintProPort != null)
                {
                    if (sprintProPort.IsOpen)
                    {
                        sprintProPort.Close();
                    }
                }
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Locates the USB port through the USB comms provider and sets up the serial port for it
        /// </summary>
        private bool InitialiseComPort()
        {
            // create an instance of the provider
            sprintProUsbCommsProvider = new SprintProUsbCommsProvider(); 

            // A new provider starts with Running true, so this lookup always runs here. It yields
            // null when no device or more than one device matches, and comPortInitialised is set
            // either way.
            if (sprintProUsbCommsProvider.Running)
            {
                sprintProPortName = sprintProUsbCommsProvider.ProvideUsbPortName();              

                // Flags that the com port has been correctly located
                comPortInitialised = true;
            }

            // The port object is always rebuilt, so settings from an earlier port never carry
            // over.
            if (sprintProPort != null)
            {
                sprintProPort = null;
            }
            if (sprintProPortName != null)
            {
                sprintProPort = new SerialPort();
                sprintProPort.BaudRate = baudRate;
                sprintProPort.StopBits = stopBits;
                sprintProPort.Parity = parity;
                sprintProPort.DataBits = dataBits;
                sprintProPort.PortName = sprintProPortName;

                // The provider returns the PNP device ID of the first matching device here.
                deviceName = sprintProUsbCommsProvider.ProvideDeviceName();
                return true;
            }
            // No port name was found: the flag is set true, and the setter raises no event for
            // true.
            ConnectedToOtherDevice = true;
            return false;
        }

        public string DisconnectMessageProc()
        {
            try
            {
                // Cancel runs the callbacks registered on the token; if any throw, they come back
                // wrapped in an AggregateException whose message is returned. Null means the
                // cancel completed without that.
                cancellationCalibrationProcessingSourceMessage.Cancel();
            }
            catch (AggregateException ae)
            {
                return ae.Message;
            }
            return null;
        }
        #endregion Com port handling

        private void Restart()
        {
            // Cancel any existing instances of calibration task
            try
            {
                // Cancels first, then clears programRunning so the output and input loops leave at
                // their next check.
                cancellationCalibrationProcessingSourceMessage.Cancel();
            }
            catch (TaskCanceledException)
            {
            }

            programRunning = false; // Stop the current calibration

        }

        #region Sprintpro device communications threads and code


        public bool VerifySprintProDevice(CancellationTokenSource cts_SprintProCommsTask)
        {
            bool comsOpen = false;

            var token = cts_SprintProCommsTask.Token;

            // The probe runs on a pool thread with the caller's token.
            var deviceConnectionTask = Task<bool>.Factory.StartNew(() => SprintProDeviceVerificationTask(token));
            // Waits up to 5 s; if the caller cancels meanwhile, Wait throws
            // OperationCanceledException out of this method.
            deviceConnectionTask.Wait(5000, token);
            Console.WriteLine("Device connection task completed");

            // Result blocks until the probe has ended even when the 5 s wait ran out, so the
            // probe's own ten rounds set the real upper bound.
            comsOpen = deviceConnectionTask.Result;

            return comsOpen;
        }

        public void RunComms()
        {
            // Only renews the token source and sets programRunning; it does not start the loops.
            cts_SprintProRunCommsTask = new CancellationTokenSource();
            cancellationTokenMessage = cts_SprintProRunCommsTask.Token;
            this.programRunning = true;
        }

        private bool SprintProDeviceVerificationTask(CancellationToken token)
        {
            int count = 0;

            try
            {
                // A null or unopenable port gives false here, since the catch also covers the null
                // access.
                if (!sprintProPort.IsOpen) sprintProPort.Open();
            }
            catch (Exception)
            {
                Console.WriteLine("Couldn't open serial port");
                return false;
            }

            var testCharArray = new byte[1];
            var returnCharArray = new byte[3];

            // The probe byte is ESC (27); a reply containing '>' counts as valid.
            byte escChar = Convert.ToByte((27));
            testCharArray[0] = escChar;

            try
            {
                // At most ten probes, each followed by a 50 ms wait before input is checked, plus
                // another 50 ms after any read.
                while (count < 10)
                {
                    // Send the esc character            
                    sprintProPort?.Write(testCharArray, 0, 1);

                    System.Threading.Thread.Sleep(50);

                    // Read return
                    if (sprintProPort.BytesToRead > 0)
                    {
                        // Reads up to three bytes into a buffer kept across rounds, so bytes from
                        // an earlier reply can still be present when the search runs.
                        sprintProPort.Read(returnCharArray, 0, 3);
                        System.Threading.Thread.Sleep(50);

                        var index = System.Array.IndexOf<byte>(returnCharArray, (byte)EndPrompt);
                        if (index < 0 || index > returnCharArray.GetUpperBound(0))
                        {
                            Console.WriteLine("Invalid response - {0}",count);
                        }
                        else
                        {
                            Console.WriteLine("Valid response - {0}", count);
                            // Returns as soon as one round finds the prompt.
                            return true;
                        }
                     
                    }
                    count++;
                }
            }
            catch (Exception)
            {
            }

            // Reached after ten rounds without a prompt, or after any exception during the
            // exchange.
            return false;

        }

        /// <summary>
        /// Because this is async void, nothing it throws reaches a caller. The input loop starts
        /// only after the output loop has finished with true; a false result cancels the
        /// calibration source instead.
        /// </summary>
        private async void SprintProDeviceConnection()
        {
            bool outputCommsReturn = await RunSprintProOutputCommunications();

            if (!outputCommsReturn)
            {
                Console.WriteLine("SprintProMessageProc.cs:    Output COMMS invalid response");
                try
                {
                    cancellationCalibrationProcessingSourceMessage.Cancel();
                }
                catch (AggregateException)
                {
                }
                catch (Exception)
                {
                }
            }
            else
            {
                await RunSprintProInputCommunications();
            }
        }

        private Task<bool> RunSprintProOutputCommunications()
        {
            return Task.Run(() =>
            {
                // While programRunning holds and the queue is empty, the loop keeps checking
                // without waiting.
                while (programRunning)
                {
                    if (messagesOut.Count > 0)
                    {
                        try
                        {
                            string messageOut;
                            if (messagesOut.TryDequeue(out messageOut))
                            {
                                // Send the pump message; the input reader skips its echo
                                currentCommand = messageOut;
                                // WriteLine appends the port's NewLine, "\n" unless changed,
                                // whereas SendMessageViaPump ends commands with "\r".
                                if (sprintProPort != null)
                                    sprintProPort.WriteLine(messageOut);
                                else
                                    return false;
                            }
                            else
                            {
                                return false;
                            }
                        }
                        catch (InvalidOperationException)
                        {
                            // Every failure, including a closed or removed port, ends the loop
                            // with false; it does not retry.
                            return false;
                        }
                        catch (TimeoutException)
                        {
                            return false;
                        }
                        catch (System.IO.IOException)
                        {
                            return false;
                        }
                        catch (NullReferenceException)
                        {
                            return false;
                        }
                        catch (Exception)
                        {
                            return false;
                        }
                    }
                    else
                    {

                    }
                }

                return false;
            });
        }

        private Task<bool> RunSprintProInputCommunications()
        {
            return Task.Run(() =>
            {
                // Kept across lines: the last bracketed tag seen names every later reply until
                // another tag appears, and the key stays empty until the first tag.
                string key = string.Empty;
                while (programRunning)
                {
                    try
                    {
                        if (sprintProPort != null)
                        {
                            // ReadLine waits for the port's NewLine; with the default infinite
                            // ReadTimeout it blocks until a line arrives or the port fails.
                            string lineOut = sprintProPort.ReadLine();

                            // Tabs become spaces, so stored text uses one kind of separator.
                            if (lineOut.Contains("\t")) lineOut = lineOut.Replace("\t", " ");

                            string tempKey = GetKey(lineOut);
                            if (!string.IsNullOrEmpty(tempKey))
                                key = tempKey;

                            // Lines containing currentCommand, the last command sent, are treated
                            // as the command echo and skipped, except for "V?" lines.
                            if (!lineOut.Contains(currentCommand) || lineOut.Contains("V?"))
                            {
                                // A line with '>' ends the reply, and the lines gathered so far
                                // are stored under the current tag; the prompt line itself is not
                                // stored. Example, with a last command that none of these lines
                                // contains: "T=21 [temp3]", "P=0", then ">" store "T=21
                                // [temp3],P=0" under "temp3". When currentCommand is empty every
                                // line contains it, so only "V?" lines get this far.
                                if (lineOut.Contains(EndPrompt))
                                {
                                    if (!messagesIn.TryAdd(key, currentMessage))
                                    {
                                        // A tag already in messagesIn makes TryAdd fail; continue
                                        // then skips the clear, so the gathered text carries on
                                        // into the next reply.
                                        continue;
                                    }
                                    currentMessage = string.Empty;
                                }
                                else
                                {
                                    // The first line starts the message, and later lines are
                                    // joined with commas.
                                    if (string.IsNullOrWhiteSpace(currentMessage))
                                        currentMessage = lineOut;
                                    else
                                        currentMessage = currentMessage + "," + lineOut;
                                }
                            }
                        }
                        else
                        {
                            // With no port the loop keeps checking programRunning without reading.
                            continue;

                        }
                    }
                    catch (InvalidOperationException)
                    {
                        // Any exception ends the input loop with false; nothing here restarts it.
                        break; // show we are disconnected
                    }
                    catch (TimeoutException)
                    {
                        break; // show we are disconnected
                    }
                    catch (System.IO.IOException)
                    {
                        break; // show we are disconnected
                    }
                    catch (NullReferenceException)
                    {
                        break; // show we are disconnected
                    }
                    catch (Exception)
                    {
                        break; // show we are disconnected
                    }

                }

                return false;
            });
        }

        /// <summary>
        /// Synchronous exchange used by TalkToDevice and the log and configuration methods. The out
        /// parameter gets the reply lines after the first, comma-joined and ending at the prompt;
        /// callers also pass that text to the Request methods as a tag.
        /// </summary>
        public void SendMessageViaPump(string message, out string key, int ExpectedResponseDelayms = 50)
        {
            // Stays empty when the port is null or closed, and then nothing is sent.
            key = "";
            string response = "";
            string messageToSend = "";
            messageToSend = message + "\r";
            if (sprintProPort != null)
            {
                if (sprintProPort.IsOpen)
                {
                    // Discards pending input, so the reply read below belongs to this command
                    // only.
                    sprintProPort.ReadExisting(); // Clear out the buffer

                    StringBuilder sb = new StringBuilder(response);

                    sprintProPort.Write(messageToSend);
                    // Read the response - could take some time
                    System.Threading.Thread.Sleep(ExpectedResponseDelayms);

                    if (sprintProPort.BytesToRead <= 0)
                    {
                        // No response. Wait a while and try again
                        Console.WriteLine("No response, waiting for one more time");
                        System.Threading.Thread.Sleep(ExpectedResponseDelayms);
                    }

                    if (sprintProPort.BytesToRead <= 0)
                    {
                        // No response. Wait a while and try again
                        Console.WriteLine("No response, waiting for some more time");
                        System.Threading.Thread.Sleep(ExpectedResponseDelayms);
                    }

                    // Reads in 1000-character chunks while bytes keep arriving; anything that
                    // arrives after the buffer runs empty is left for the next call's
                    // ReadExisting.
                    while (sprintProPort.BytesToRead > 0)
                    {
                        try
                        {
                            char[] LineOut = new char[1000];

                            sprintProPort.Read(LineOut, 0, 1000);

                            // Append(char[]) adds all 1000 slots, and unread slots hold '\0',
                            // which is why the nulls are stripped afterwards.
                            sb.Append(LineOut);
                            response = sb.ToString();
                            response = response.Replace("\0", string.Empty);
                            Console.WriteLine("SprintProMessageProc.cs:    CMD:RESP:    " + messageToSend + "  :   " + response);
                        }
                         
                        catch (Exception e)
                        {
                            // A failed read is only logged; the loop continues while bytes remain.
                            Console.WriteLine("Exception in reading line: " + e.Message);
                            
                        }
                    }

                    response = sb.ToString();
                    response = response.Replace("\0", string.Empty);
                    string[] responseLines = response.Split('\n');

                    // Starts at index 1, so the first line never reaches key. Example: "log
                    // catalog num\n12\n>" splits into three lines and gives key "12,>". A reply
                    // with no '>' leaves a trailing comma after every line.
                    for (int i = 1; i < responseLines.Length; i++)
                    {
                        if (responseLines[i].Contains(EndPrompt))
                        {
                            key += EndPrompt;
                            break;
                        }

                        key += responseLines[i]+",";
                    }
                }
            }
        }

   
        /// <summary>
        /// The lazy pattern takes only the first bracketed span, and the brackets are trimmed off,
        /// so "P=3 [ab1] [x]" gives "ab1". No match gives an empty string, since Match.Value is
        /// empty then.
        /// </summary>
        string GetKey(string message)
        {
            char[] charsToTrim = new char[] {'[', ']'};
            string pattForMsg = @"\[(.*?)\]";
            Match match = Regex.Match(message, pattForMsg);

            return match.Value.Trim(charsToTrim);
        }

        /// <summary>
        /// True only when the key was present and its entry was removed.
        /// </summary>
        private bool RemoveMessage(string key)
        {
            string ps;

            if (messagesIn.TryRemove(key, out ps))
            {
                return true;
            }

            return false;
        }

        /// <summary>
        /// This function tries to retrieve the message stored under the key passed in 
        /// </summary>
        /// <param name="key"></param>
        /// <returns></returns>
        public string RequestMessage(string key)
        {
            
            // Check a message key exists
            if (messagesIn.Any(x => x.Key == key))
            {           
                // The entry is removed after reading, so each stored reply can be taken only once;
                // an absent key gives null.
                var pair = messagesIn.First(x => x.Key == key);
                string inMessage = pair.Value;
                RemoveMessage(pair.Key);
                return inMessage;
            }
            // if it doesn't then return null
            return null;

        }

        /// <summary>
        /// Works the same way as RequestMessage: the entry for the key is returned and removed, or
        /// null comes back.
        /// </summary>
        public string RequestLongMessage(string key)
        {
            // Check a message key exists
            if (messagesIn.Any(x => x.Key == key))
            {
                var pair = messagesIn.First(x => x.Key == key);
                string inMessage = pair.Value;
                RemoveMessage(pair.Key);
                
                return inMessage;
            }
            // if it doesn't then return null
            return null;
        }

        /// <summary>
        /// Cuts the text at the first '[', so "P=3 [ab1]" gives "P=3 ". A missing or blank entry
        /// gives null.
        /// </summary>
        public string RequestMessageWithoutKey(string key)
        {
            string query = RequestMessage(key);
            

            if (string.IsNullOrWhiteSpace(query)) return null;

            // Remove the key coz it's not necessary

            var keystart = query.IndexOf('[');

            // If the key isn't found
            if (keystart == -1) return query;

            return query.Remove(keystart);
        }

        public string RequestLongMessageWithoutKey(string key)
        {
            string query = RequestLongMessage(key);

            if (string.IsNullOrWhiteSpace(query)) return null;

            // Remove the key coz it's not necessary

            var keystart = query.IndexOf('[');

            // If the key isn't found
            if (keystart == -1) return query;

            string query2 = query.Remove(keystart);
            query2 = query2.Trim();
            // Whitespace is trimmed before commas, so "12,34, [k]" becomes "12,34, ", then
            // "12,34,", then "12,34".
            query2 = query2.Trim(',');

            return query2;
        }


        /// <summary>
        /// Deletes every incoming entry whose text holds both the given prefix and "P=".
        /// </summary>
        public void RemoveMessagesOfPtype(string modulePrefix)
        {
          // curent messages in
            if (messagesIn.Any(x => x.Value.Contains(modulePrefix) && x.Value.Contains("P=")))
            {
                // The matches are copied into a new dictionary first, so removal does not change
                // the collection being walked.
                var messagesToDelete = messagesIn.Where(x => x.Value.Contains(modulePrefix) && x.Value.Contains("P=")).ToDictionary(p => p.Key);

                foreach (var messageToDelete in messagesToDelete)
                {
                    string message;

                    messagesIn.TryRemove(messageToDelete.Key, out message);
                }
            }
        }
        #endregion Sprintpro device communications

        #region Public members


        /// <summary>
        /// Singleton Property for the helper class
        /// </summary>
        public static SprintProMessageProc SprintProMessageProcAccess
        {
            get
            {
                // The first read builds the instance with the default constructor, so
                // programRunning starts true for it.
                if (sprintProMessageProc == null)
                {
                    sprintProMessageProc = new SprintProMessageProc();
                }
                return sprintProMessageProc;
            }
        }

        #endregion


        #region Interface members, methods properties etc
        public object GetSprintProCommsLock
        {
            get { return this.SprintProCommsLock; }
        }

        public bool ConnectedToOtherDevice
        {
            get
            {
                return connectedToOtherDevice;
            }
            set
            {
                // Only setting false raises SprintProDeviceDisconnected; setting true raises
                // nothing.
                connectedToOtherDevice = value;
                if (!connectedToOtherDevice)
                {
                    SprintProDeviceDisconnected?.Invoke();
                }
            }
        }

        public bool ConnectedToSprintProDevice
        {
            get
            {
                return connectedToSprintProDevice;
            }
            set
            {
                // Raises the matching event on every assignment, even when the value does not
                // change.
                connectedToSprintProDevice = value;
                if (connectedToSprintProDevice && SprintProDeviceConnected != null)
                {
                    SprintProDeviceConnected();
                }
                else if (!connectedToSprintProDevice && SprintProDeviceDisconnected != null)
                {
                    SprintProDeviceDisconnected();
                }
            }
        }

        public bool IsDeviceThere()
        {
            // True only when the flag is set and at least one handler is attached to
            // SprintProDeviceConnected.
            if (connectedToSprintProDevice && SprintProDeviceConnected != null)
                return true;

            return false;
        }

        public bool IsConnected
        {
            get
            {
                bool connected = false;
                // True only for an existing, open port; an exception while checking is reported as
                // not connected.
                try
                {
                    if (sprintProPort != null)
                    {
                        if (sprintProPort.IsOpen)
                        {
                            connected = true;
                        }
                    }
                }
                catch (Exception)
                {
                    return connected;
                }

                return connected;
            }
        }

        public bool PcControlReady
        {
            get
            {
                return this.pcControlReady;
            }
            set
            {
                this.pcControlReady = value;
            }
        }

        public string DeviceName
        {
            // Empty until InitialiseComPort finds a device.
            get
            {
                return deviceName;
            }
        }

        public void SendMessage(string message)
        {
            // Only queues the message; it is written when the output loop runs.
            messagesOut.Enqueue(message);

        }

        /// <summary>
        /// Splits on spaces, drops the first word containing messagePrefix and returns the last
        /// word left. "MainSystem T 25" gives "25"; "MainSystem" alone leaves no words, so Last
        /// throws and null is returned.
        /// </summary>
        public string RetrieveMainMessageFromMessageResponse(string message)
        {
            if (message == null) return null;

            List<string> messages = message.Split(' ').ToList();
            string messageFromSend = null;
            if (messages.Any(x => x.Contains(messagePrefix)))
            {
                messageFromSend = messages.First(x => x.Contains(messagePrefix));
                messages.Remove(messageFromSend);

            }
            string value;
            try
            {
                value = messages.Last();
            }
            catch (InvalidOperationException)
            {
                return null;
            }

            return value;

        }

        private string messagePrefix = "MainSystem";

        /// <summary>
        /// Searches the outgoing queue, not the replies, for an entry ending in the tag
        /// "[prefix+index]"; the first item of every result is false.
        /// </summary>
        public Tuple<bool, int> CheckMessagesForResponse(string prefix, int messageIndex)
        {
            if (messagesOut.Any(x => x.EndsWith("[" + prefix + messageIndex.ToString() + "]")))
            {
                string message = messagesOut.First(x => x.EndsWith("[" + prefix + messageIndex.ToString() + "]")); ;

                // Sprintpro device main commands returning integers of error codes
                if (message.Contains("P="))
                {
                    int endOfMessage = message.IndexOf("[" + prefix + messageIndex.ToString() + "]");
                    int startOfMessage = message.IndexOf("P=");
                    // The number lies between "P=" and the tag: for "pump rate P=12[ab3]" with
                    // prefix "ab" and index 3 this yields "12" and returns (false, 12). Text that
                    // does not parse, and entries with "R=" or neither marker, give (false, -1).
                    string resp = message.Substring(startOfMessage + 2, endOfMessage - startOfMessage - 2);
                    int statusCode;
                    if (Int32.TryParse(resp, out statusCode))
                    {
                        return new Tuple<bool, int>(false, statusCode);
                    }
                    return new Tuple<bool, int>(false, -1);
                }
                // Sprintpro device commands that return success. Normally easy to find in messagesIn
                else if (message.Contains("R="))
                {
                }
                else
                {
                    return new Tuple<bool, int>(false, -1);
                }

            }

            return new Tuple<bool, int>(false, -1);
        }

        public bool CheckMessagesForSuccessResponse()
        {
            if (messagesIn.Any(x => x.Value.Contains("R=")))
            {
                bool success = false;
                var messagePair = messagesIn.First(x => x.Value.Contains("R="));
                string message = messagePair.Value;
                // The first entry with "R=" is removed whatever its status turns out to be.
                bool removed = RemoveMessage(messagePair.Key);

                var endOfMessage = message.IndexOf(",") + 1;
                // The status is the text after the first comma. With no comma, IndexOf gives -1,
                // so the whole value is parsed and fails. "R=set,0" is success; "R=set,2" is not.
                string statusString = message.Substring(endOfMessage, message.Length - endOfMessage);
                statusString = statusString.Trim();
                int result = -1;


                if (!Int32.TryParse(statusString, out result))
                {
                    return false;
                }
                switch (result)
                {
                    case 0:
                        {
                            success = true;
                            break;
                        }
                    default:
                        {
                            break;
                        }
                }

                if (success)
                {
                    return true;
                }
                return false;

            }

            return false;
        }

        public ConcurrentDictionary<string, string> GetMessages()
        {
            // Returns the live dictionary, so changes a caller makes affect later Request lookups.
            return messagesIn;
        }

        public void CloseProgram()
        {
            // Clears the loop flag and stops the provider before the 500 ms pause, which gives the
            // loops time to see the flag before the port goes away.
            programRunning = false;
            if (this.sprintProUsbCommsProvider != null)
                this.sprintProUsbCommsProvider.Running = false;

            // Make sure we shut these down
            Thread.Sleep(500);
            this.sprintProUsbCommsProvider?.CloseProgram();


            this.cancellationCalibrationProcessingSourceMessage.Cancel();

            this.cts_SprintProRunCommsTask?.Cancel();

            this.sprintProDeviceCommsTask = null;

            if (this.sprintProPort != null)
                this.sprintProPort.Close();
            // With the port gone, IsConnected reports false, so the log methods return their
            // not-connected results.
            this.sprintProPort = null;
            this.sprintProUsbCommsProvider = null;
        }
        #endregion

        public string ID()
        {
            // Runs a fresh WMI lookup through the provider on every call.
            return sprintProUsbCommsProvider.ProvideUsbPortName();
        }

        private bool IsBusy(string response)
        {
            // A blank reply counts as busy, as does any reply containing "Busy".
            if (string.IsNullOrWhiteSpace(response)) return true;
            if (response.Contains("Busy"))
                return true;

            return false;
        }
        public string InitLogIterator()
        {
            // Each log method first checks IsConnected and then sends its command under the comms
            // lock.
            if (!IsConnected)
            {
                return string.Empty;
            }

            string message = "log init";

            string response = "";

            lock (GetSprintProCommsLock)
            {
                response = TalkToDevice(message);
            }

            // A blank or "Busy" reply is handed back as it is.
            if (IsBusy(response)) return response;

            if (string.IsNullOrEmpty(response))
            {
                // This means that the system has failed to communicate
                CloseProgram();
                DisconnectMessageProc();
                return string.Empty;
            }

            // A reply containing "LogNotFound" becomes an empty string.
            return response.Contains(NoLogsFound) ? string.Empty : response;
        }
        public int LogCount()
        {
            if (!IsConnected)
            {
                return -1;
            }

            string message = "log catalog num";
            string response = "";
            bool success = false;

            
            lock (GetSprintProCommsLock)
            {
                response = TalkToDevice(message);
            }

            // Busy and blank replies give -1, the same value as not connected.
            if (IsBusy(response)) return busy;

            if (string.IsNullOrEmpty(response))
            {
                // This means that the system has failed to communicate
                CloseProgram();
                DisconnectMessageProc();
                return 0;
            }

            var cmdResponse = response.Split(' ');
            // "?LogEmpty" means zero entries. Otherwise the first space-separated word is the
            // count, so "12" gives 12; a non-numeric word makes Convert.ToInt32 throw
            // FormatException.
            if (cmdResponse[0].Trim() == "?LogEmpty")
            {
                return 0;
            }
            if (cmdResponse.Count() > 0)
            {
                return Convert.ToInt32(cmdResponse[0]);
            }

            return -1;
        }

        public string NextLog()
        {
            if (!IsConnected)
            {
                return string.Empty;
            }

            // Same flow as InitLogIterator, with "log next"; PrevLog below does the same with "log
            // prev".
            string message = "log next";
            string response = "";

            lock (GetSprintProCommsLock)
            {
                response = TalkToDevice(message);
            }

            if (IsBusy(response)) return response;

            if (string.IsNullOrEmpty(response))
            {
                // This means that the system has failed to communicate
                CloseProgram();
                DisconnectMessageProc();
                return string.Empty;
            }
            return response.Contains(NoLogsFound) ? string.Empty : response;
        }

        public string PrevLog()
        {
            if (!IsConnected)
            {
                return string.Empty;
            }

            string message = "log prev";
            string response = "";


            lock (GetSprintProCommsLock)
            {
                response = TalkToDevice(message);
            }

            if (IsBusy(response)) return response;

            if (string.IsNullOrEmpty(response))
            {
                // This means that the system has failed to communicate
                CloseProgram();
                DisconnectMessageProc();
                return string.Empty;
            }

            return response.Contains(NoLogsFound) ? string.Empty : response;

         
        }

        public string ReadLog()
        {
            if (!IsConnected)
            {
                return string.Empty;
            }

            string message = "log read";
            string response = "";

            lock (GetSprintProCommsLock)
            {
                response = TalkToDevice(message);
            }

            // Unlike the other log commands, there is no busy check here: a blank reply is only
            // logged and then returned.
            if (string.IsNullOrEmpty(response))
            {
                Console.WriteLine("SprintProMessageProc.cs:     log read failed");
            }

            return response;
        }

        public string ReadLog(int catNo)
        {
            if (!IsConnected)
            {
                return string.Empty;
            }

            string key = null;

            int tryCount = 0, delayConstant = 400;

            // The pump uses a longer 250 ms response delay for this command.
            SendMessageViaPump("log read " + catNo.ToString(), out key, 250);

            // Up to five lookups, with waits of 400, 600, 800, 1000 and 1200 ms, 4 s in total.
            while (tryCount < 5)
            {
                Thread.Sleep(delayConstant);
                // Looks for a stored reply under the pump's text; when none matches, the pump's
                // own text, trimmed of spaces, commas and '>', is used. Any pump reply that
                // survives that trim is therefore returned on the first pass.
                var logResult = RequestLongMessageWithoutKey(key) ?? key.TrimEnd(new char[] { ' ', ',', '>' });
                if (!string.IsNullOrEmpty(logResult))
                {
                    return logResult;
                }

                tryCount++;
                delayConstant += 200;
            }

            return string.Empty;
        }

        public bool WriteConfiguration(string s1, string s2)
        {
            if (!IsConnected)
            {
                return false;
            }

            // Header 1, then header 2, then a save. The first failure stops the sequence, and the
            // save runs only after both headers were accepted.
            if (!SetHeader("1", s1))
                return false;
            if (!SetHeader("2", s2))
                return false;

            return SaveConfiguration();
        }



        public bool ExtraReadConfiguration()
        {
            string[] response = null;
            string key = null;
            SendMessageViaPump("sys cfg get", out key, 50);

            Thread.Sleep(500);

            // The pump reply is first tried as a tag in messagesIn and otherwise used trimmed; an
            // empty result counts as lost communication and shuts everything down.
            string keyResult = RequestMessageWithoutKey(key) ?? key.TrimEnd(new char[] { ' ', ',', '>' });
            if (string.IsNullOrEmpty(keyResult))
            {
                // This means that the system has failed to communicate
                CloseProgram();
                DisconnectMessageProc();
                return false;
            }
            else
            {
                Console.WriteLine(keyResult);
                response = keyResult.Split(',');
            }

            return true;
        }

        private bool SaveConfiguration()
        {
            string key = null;
            // The save gets a 1000 ms response delay, longer than the header commands.
            SendMessageViaPump("sys cfg save", out key, 1000);

            Thread.Sleep(500);

            // An entry stored in messagesIn under the reply text also counts as a reply.
            string keyResult = RequestMessageWithoutKey(key) ?? key.TrimEnd(new char[] { ' ', ',', '>' });
            // Success here means no reply, stored under the key or returned by the pump. Any reply
            // is treated as an error and closes the connection.
            if (!string.IsNullOrEmpty(keyResult))
            {
                CloseProgram();
                DisconnectMessageProc();
                return false;
            }

            return true;
        }

        private bool SetHeader(string pos, string header) 
        {
            string key = null;
            // Spaces become '^', so the header stays one word in the command: "Site A" at position
            // 1 is sent as "sys cfg set header 1 Site^A".
            header = header.Replace(' ', '^');
            string message = String.Format("sys cfg set header {0} {1}", pos, header);
            SendMessageViaPump(message, out key, 50);

            Thread.Sleep(200);

            // As with saving, success means an empty result; any reply closes the connection and
            // gives false.
            string keyResult = RequestMessageWithoutKey(key) ?? key.TrimEnd(new char[] { ' ', ',', '>' });
            if (!string.IsNullOrEmpty(keyResult))
            {
                CloseProgram();
                DisconnectMessageProc();
                return false;
            }

            return true;
        }

        /// <summary>
        /// Calls the pump up to five times until a reply comes back, then trims trailing spaces,
        /// commas and '&gt;'. Example: a pump reply of "12,&gt;" becomes "12"; five empty rounds
        /// give an empty string.
        /// </summary>
        public string TalkToDevice(string MessageToWrite, int ExpectedResponseDelayms=50)
        {
            string response = "";
            int count = 5;

            while (string.IsNullOrEmpty(response) && count>0)
            {
                Console.WriteLine("SprintProMessageProc.cs:      Retry: " + MessageToWrite + "  " + count.ToString() + "  " + response);
                SendMessageViaPump(MessageToWrite, out response, ExpectedResponseDelayms);
                count--;
            }
            Console.WriteLine("SprintProMessageProc.cs:    Response recd:   " + response);
            response = response.TrimEnd(new char[] { ' ', ',', '>' });

            return response;
        }
    }
}
