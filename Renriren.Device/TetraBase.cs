/*
 * Drives a four-channel device over Modbus registers and mirrors its logs into a database.
 * Channel-specific registers sit at channel number times 1000 plus an offset, while shared
 * settings, the clock, language strings and log control use fixed low addresses. InitData builds
 * the configuration, identification, logging, operational and language objects that the typed
 * accessors cast back to; GetIDData then reads configuration, channels and language name in that
 * order. LoggingData pulls data or event logs in device-paced batches, builds an in-memory tree of
 * sections and items for progress reports, and queues raw rows that FlushLogs writes under a new
 * Logs record with a CRC.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.ComponentModel;
using System.Linq;
using System.Text;
using System.Threading;

namespace Renriren.Device
{
    public partial class TetraBase : Portable
    {
        #region #### IDENTIFICATION ####

        /// <summary>
        /// This and the two accessors below cast the base objects that InitData stores. Before
        /// InitData runs they return null, and an object of another type makes the cast throw
        /// InvalidCastException.
        /// </summary>
        public IdentificationData TetraIdentification
        {
            get { return ((IdentificationData)Identification); }
        }

        #endregion

        #region #### OPERATIONAL DATA ####

        public OperationalData TetraOperational
        {
            get { return ((OperationalData)Operational); }
        }

        #endregion

        #region #### CONFIGURATION DATA ####

        public ConfigurationData TetraConfiguration
        {
            get { return ((ConfigurationData)Configuration); }
        }

        #endregion

        #region #### CHANNEL DETAILS ####
        /// <summary>
        /// Takes a zero-based index into Channels, unlike get_Range, which is one-based. An entry
        /// that is not a TetraChannel makes the cast throw.
        /// </summary>
        public TetraChannel get_TetraChannel(int idx)
        {
            return ((TetraChannel)Channels[idx]);
        }

        /// <summary>
        /// GetIDData uses this count to decide how many TetraChannel objects to create.
        /// </summary>
        public override int ChannelCount
        {
            get { return 4; }
        }

        /// <summary>
        /// idx is one-based, so get_Range(1) reads Channels[0]; a null entry there gives 0.0.
        /// </summary>
        public override float get_Range(int idx)
        {
            if (get_TetraChannel(idx - 1) != null)
            {
                return get_TetraChannel(idx - 1).Range;
            }
            else return 0.0f;
        }

        public override void set_Range(int idx, float value)
        {
        }

        #endregion

        #region #### LANGUAGE DATA ####
        /// <summary>
        /// Language strings are addressed by writing a string ID to register 212, then reading or
        /// writing that string's 64 bytes of text at register 215 (32 sixteen-bit registers).
        /// </summary>
        public class LanguageData : Device.LanguageData
        {
            public LanguageData() : base()
            {
            }
            public LanguageData(Device dev) : base(dev)
            {
            }
            public LanguageData(Device par, Device.LanguageData lang) : base(par, lang)
            {
            }

            /// <summary>
            /// Looks up the language name matching the device's unique string in the gas database.
            /// Any exception, including a failed cast of GasDBComms to TetraDatabaseComms, leaves
            /// Name empty.
            /// </summary>
            public void GetLanguageName()
            {
                try
                {
                    Name = ((TetraDatabaseComms)Parent.GasDBComms).UniqueStringToLanguageName(GetUniqueString());
                }
                catch (Exception)
                {
                    Name = "";
                }
            }

            /// <summary>
            /// Selects string ID 4 and reads its 64 bytes. If either Modbus step fails it returns
            /// an empty string, which GetLanguageName still passes on to the lookup.
            /// </summary>
            string GetUniqueString()
            {
                if (!Write(212, 4, ModbusComms.IntegerType.Int16)) { return ""; }
                if (!Read(215, 32)) { return ""; }
                return AppGlobals.StringFromBytes(MBComms.ResultBytes, 0, 64, true);
            }

            /// <summary>
            /// Sends each string with a positive ID in turn. The text is first cut to MaxLength: an
            /// 80-character translation with MaxLength 20 keeps its first 20 characters. The ID is
            /// written before the text, the same order GetUniqueString uses, so the text lands in
            /// the selected slot. The first failed write returns false, and later strings are not
            /// sent.
            /// </summary>
            public override bool WriteToDevice(List<int> sections = null, BackgroundWorker thread = null)
            {
                byte[] b = null;
                TetraBase tetra = (TetraBase)Parent;

                foreach (LanguageString str in Strings)
                {
                    if (str.ID <= 0) { continue; }
                    string s = str.Translation;
                    if (s.Length > str.MaxLength)
                    {
                        s = s.Substring(0, str.MaxLength);
                    }
                    // A fresh zeroed buffer for each string keeps bytes from a longer previous
                    // string from being sent along with a shorter one.
                    b = new byte[64];
                    AppGlobals.AddStringToArray(ref b, 0, s, false);
                    if (!Write(212, str.ID, ModbusComms.IntegerType.Int16)) { return false; }
                    if (!Write(215, b)) { return false; }
                }
                return true;
            }

        }
        #endregion

        #region #### LOGGING DATA ####
        /// <summary>
        /// Reads one log type at a time. PerformRead resets the in-memory tree and the write queue,
        /// and the matching reader walks the device's batch registers. Each raw record is queued by
        /// AddRawLog and interpreted into TetraLogItems, and FlushLogs finally writes the queue to
        /// the Logs and LogData tables. DBKey holds the ID of the Logs row that the queued rows
        /// point at.
        /// </summary>
        public class LoggingData : DeviceDataObject
        {
            public int DBKey { get; set; }
            public TetraLog DataLogs = new TetraLog();
            public TetraLog EventLogs = new TetraLog();
            private TetraLogSection WorkingSection = null;
            private TetraLog WorkingList = null;

            // Stores a list of all items to be DB'ed for each log entry
            private List<List<List<DatabaseComms.ReadWriteObject>>> PendingWritesList = new List<List<List<DatabaseComms.ReadWriteObject>>>();
            // stores lists of readWriteObjects used to update the DB tables (per entry or per 100 for DATA LOGS)
            private List<List<DatabaseComms.ReadWriteObject>> PendingWrites;
            /// <summary>
            /// TotalLogs comes from the device's count register and CurrentLogs counts interpreted
            /// items; together they give the progress percentage, so 250 of 1000 reports 25.
            /// </summary>
            private int TotalLogs;
            private int CurrentLogs;

            /// <summary>
            /// Events whose EventByte is read as a channel number; any other event is attributed to
            /// the device as a whole.
            /// </summary>
            private TetraEventType[] ChannelEvents = {TetraEventType.EVENT_TYPE_INSTALM1, TetraEventType.EVENT_TYPE_INSTALM1CLR,
            TetraEventType.EVENT_TYPE_INSTALM2, TetraEventType.EVENT_TYPE_INSTALM2CLR,TetraEventType.EVENT_TYPE_STWAALM,
            TetraEventType.EVENT_TYPE_STWAALMCLR, TetraEventType.EVENT_TYPE_LTWAALM,TetraEventType.EVENT_TYPE_CAL_GAIN_LOW,
            TetraEventType.EVENT_TYPE_CAL_GAIN_LOW, TetraEventType.EVENT_TYPE_ZERO_GAIN_LOW, TetraEventType.EVENT_TYPE_ZERO_GAIN_HIGH,
            TetraEventType.EVENT_TYPE_ZERO_GAIN_ERROR, TetraEventType.EVENT_TYPE_CAL_GAIN_PRE, TetraEventType.EVENT_TYPE_CAL_GAIN_POST,
            TetraEventType.EVENT_TYPE_CAL_READING, TetraEventType.EVENT_TYPE_CALSUCCESS, TetraEventType.EVENT_TYPE_CALFAIL,
            TetraEventType.EVENT_TYPE_CAL_TEST_SUCCESS, TetraEventType.EVENT_TYPE_CAL_TEST_FAIL, TetraEventType.EVENT_TYPE_ZEROSUCCESS,
            TetraEventType.EVENT_TYPE_ZEROFAIL};

            public LoggingData(Device par) : base(par)
            {

            }

            /// <summary>
            /// Returns the DataLogs or EventLogs tree, cleared back to a single empty section when
            /// bClear is set.
            /// </summary>
            TetraLog GetLogList(LOG_TYPE type, bool bClear = false)
            {
                TetraLog list = null;
                switch (type)
                {
                    case LOG_TYPE.DATALOG:
                        list = DataLogs;
                        break;
                    case LOG_TYPE.EVENTLOG:
                        list = EventLogs;
                        break;
                }
                if (bClear) { list.Clear(); }
                return list;
            }

            #region #### Logs - Erase ####
            /// <summary>
            /// Clearing is a handshake. It enables the clear, then once a second writes 1 to the
            /// trigger register and reads the status register until it reports the idle state. The
            /// registers are 554/500/553 with idle state 4 for data logs, and 332/300/333 with idle
            /// state 1 for event logs. Finally it writes 0 to the trigger. The loop ends only on
            /// the idle value or a failed call, and any failed Modbus call returns false.
            /// </summary>
            public bool ClearLog(LOG_TYPE type)
            {
                int enablereg = 0, checkreg = 0, triggerreg = 0;
                Int16 idleLogState = 0;

                switch (type)
                {
                    case LOG_TYPE.DATALOG:
                        enablereg = 554;
                        checkreg = 553;
                        triggerreg = 500;
                        idleLogState = 4;
                        break;
                    case LOG_TYPE.EVENTLOG:
                        enablereg = 332;
                        checkreg = 333;
                        triggerreg = 300;
                        idleLogState = 1;
                        break;
                }
                if (!Write(enablereg, 1, ModbusComms.IntegerType.UInt16)) { return false; }
                while (true)
                {
                    Thread.Sleep(1000);
                    if (!Write(triggerreg, 1, ModbusComms.IntegerType.UInt16)) { return false; }
                    if (!Read(checkreg, 1)) { return false; }
                    if (AppGlobals.Int16FromBytes(MBComms.ResultBytes, 0) == idleLogState) { break; }
                }
                if (!Write(triggerreg, 0, ModbusComms.IntegerType.UInt16)) return false;
                return true;
            }
            #endregion

            #region #### Logs - Read ####
            /// <summary>
            /// Inserts a Logs row for this device and read: device type, serial, an empty unit, the
            /// retrieval time in CalcSecs form and the log type. The new row's ID comes back
            /// through the ref key into DBKey, and later rows point at it.
            /// </summary>
            bool CreateNewLogEntry(LOG_TYPE type)
            {
                bool ret = false;
                List<DatabaseComms.ReadWriteObject> rw = new List<DatabaseComms.ReadWriteObject>();
                rw.Add(new DatabaseComms.ReadWriteObject("DeviceType", Convert.ToInt32(Parent.Type), DatabaseComms.ReadWriteObject.FieldType.NumberType));
                rw.Add(new DatabaseComms.ReadWriteObject("DeviceSerial", Parent.Serial, DatabaseComms.ReadWriteObject.FieldType.StringType));
                rw.Add(new DatabaseComms.ReadWriteObject("DeviceUnit", "", DatabaseComms.ReadWriteObject.FieldType.StringType));
                rw.Add(new DatabaseComms.ReadWriteObject("RetrieveTime", AppGlobals.CalcSecs(DateTime.Now), DatabaseComms.ReadWriteObject.FieldType.NumberType));
                rw.Add(new DatabaseComms.ReadWriteObject("[Type]", Convert.ToInt32(type), DatabaseComms.ReadWriteObject.FieldType.NumberType));

                string key = DBKey.ToString();
                DBComms.WriteValuesToTable("Logs", rw, ref key, true, "ID");
                DBKey = Convert.ToInt32(key);

                return ret;
            }

            /// <summary>
            /// The entry point for a read. It resets CurrentLogs and clears the chosen tree so that
            /// WorkingSection is its one empty section. It also starts a fresh queue holding
            /// exactly one row list, which every AddRawLog call in this read appends to. The reader
            /// it calls sets TotalLogs.
            /// </summary>
            public bool PerformRead(LOG_TYPE type, BackgroundWorker bgw = null)
            {
                bool ret = false;
                CurrentLogs = 0;

                // Reset active log/section and output list
                WorkingList = GetLogList(type, true);
                // Sections[0] always exists here, because TetraLog keeps one empty section after
                // Clear.
                WorkingSection = WorkingList.Sections[0];

                // Ensure logs and logs writes are cleared
                PendingWritesList.Clear();
                PendingWrites = new List<List<DatabaseComms.ReadWriteObject>>();
                PendingWritesList.Add(PendingWrites);

                switch (type)
                {
                    case LOG_TYPE.DATALOG:
                        ret = ReadDataLogs(bgw);
                        break;
                    case LOG_TYPE.EVENTLOG:
                        ret = ReadEventLogs(bgw);
                        break;
                }
                return ret;
            }

            /// <summary>
            /// Register 500 drives batch mode: 1 starts it, 5 fetches the next batch and 0 exits.
            /// Register 553 gives the total count, 501 the entry count of the fetched batch (taken
            /// modulo 100), and 502 onwards the entries. Register 542 starts an 8-byte meta block,
            /// and 544 + c holds the value tested for channel c. Each entry is 16 bytes, one 4-byte
            /// float per channel.
            /// </summary>
            bool ReadDataLogs(BackgroundWorker bgw = null)
            {
                // Get the different set-ups from the live device and store them
                // for when we start interpreting the set of logs that come in
                List<string> gasNames = new List<string>();
                List<string> gasUnits = new List<string>();
                // Channels whose valid byte is zero are skipped, so gasNames and gasUnits list
                // only populated channels. With channels 1 and 3 in use, index 0 is channel 1 and
                // index 1 is channel 3.
                for (int i = 1; i <= 4; i++)
                {
                    int channelBase = i * 1000;
                    if (!Read(channelBase + 0, 1)) { return false; }
                    if (AppGlobals.Int8FromBytes(MBComms.ResultBytes, 1) == 0)
                    {
                        // empty channel
                        continue;
                    }
                    // Sixteen registers give 32 bytes: the first 16 are the name and the next 16
                    // the unit.
                    if (!Read(channelBase + 301, 16)) { return false; }
                    byte[] b = MBComms.ResultBytes;
                    gasNames.Add(AppGlobals.StringFromBytes(b, 0, 16, true));
                    gasUnits.Add(AppGlobals.StringFromBytes(b, 16, 16, true));
                }

                // Prepare for next batch start
                if (!Write(500, 1, ModbusComms.IntegerType.Int16)) { return false; }

                // Get total number of logs
                if (!Read(553, 1)) { return false; }
                TotalLogs = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 0);

                List<byte> currentBatch = new List<byte>();
                // The loop breaks when the batch count reaches zero, or when a cancellation is
                // seen after a batch; both paths still exit batch mode and flush. A failed call,
                // or a cancellation seen at the top of the loop, returns false at once and skips
                // both.
                while (true)
                {
                    // Check if we've aborted
                    if (bgw != null && bgw.CancellationPending) { return false; }

                    // First prepare next batch
                    if (!Write(500, 5, ModbusComms.IntegerType.Int16)) { return false; }
                    if (!Read(501, 1)) { return false; }
                    int curLog = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 0) % 100;
                    // if there are no logs in this next batch thenwe're done!
                    if (curLog == 0) { break; }

                    // Next get next batch of 100 logs
                    if (!Read(502, (curLog * 4 * 2))) { return false; }
                    // The read returns curLog*16 bytes; 37 entries need 37*4*2 = 296 registers,
                    // which is 592 bytes.
                    currentBatch.AddRange(MBComms.ResultBytes);
                    // Next check channel/PID/spares are valid, set individually invalid bytes to 0
                    for (int batchChannel = 0; batchChannel <= 3; batchChannel++)
                    {
                        if (!Read(544 + batchChannel, 2)) { return false; }
                        int pidCheck = AppGlobals.Int32FromBytes(MBComms.ResultBytes, 0, true);
                        if (pidCheck != 0) { continue; }
                        // if here then PID == 0, so this current gas channel is not populated and we need to erase the data
                        for (int j = 0; j < currentBatch.Count; j++)
                        {
                            // For an unpopulated channel c this zeroes the bytes whose offset
                            // minus 4*c has Remainder below 4 over 16, which is that channel's
                            // float in each 16-byte entry. For c = 2 that includes bytes 8-11,
                            // 24-27 and so on.
                            if (AppGlobals.Remainder((Int16)(j - (batchChannel) * 4), 16) >= 4)
                            {
                                continue;
                            }
                            currentBatch[j] = (byte)0;
                        }
                    }
                    // Each batch is stored with its own meta block as soon as it is read.
                    if (currentBatch.Count > 0)
                    {
                        // prefix the batch with the 8-byte meta-data block
                        if (!Read(542, 4)) { return false; }
                        // The meta block is copied whole, first four bytes then last four in the
                        // same order, ahead of the entries. This is the layout InterpretDataLog
                        // strips off: the interval, then the time of the last entry, then the
                        // data.
                        List<byte> first = MBComms.ResultBytes.Take(4).ToList();
                        List<byte> second = MBComms.ResultBytes.Skip(4).ToList();
                        List<byte> temp = new List<byte>();
                        temp.AddRange(first);
                        temp.AddRange(second);
                        temp.AddRange(currentBatch);

                        // The raw row is queued before interpretation because only that row
                        // reaches the database; InterpretDataLog builds only the in-memory tree.
                        AddRawLog(temp.ToArray());
                        if (InterpretDataLog(temp.ToArray(), gasNames, gasUnits, bgw)) { break; }

                        // Clearing the buffer after each batch means the zeroing and the meta
                        // block apply only to the batch just read.
                        currentBatch.Clear();

                        // Check we've cancelled, break if so
                        if (bgw != null && bgw.CancellationPending) { break; }
                    }

                    // loop as long as required!
                }
                // Exit batch reading mode
                if (!Write(500, 0, ModbusComms.IntegerType.Int16)) { return false; }
                // Write remaining outstanding logs to DB
                FlushLogs(LOG_TYPE.DATALOG);

                return false;

            }

            /// <summary>
            /// Writing 1 to register 300 enters event mode, and register 333 gives the count. Each
            /// window of ten 10-byte events sits at 302-351; writing 2 moves to the next window and
            /// 0 exits. Item 13, for example, has batchIndex 2 and is read at 302 + 2*5 = 312,
            /// after the window was advanced once at item 11.
            /// </summary>
            bool ReadEventLogs(BackgroundWorker bgw = null)
            {
                if (!Write(300, 1, ModbusComms.IntegerType.Int16)) { return false; }

                // get how many logs there are
                if (!Read(333, 1)) { return false; }
                TotalLogs = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 0);

                // read logs in batches of 10 (itemIndex counts from 1)
                for (int itemIndex = 1; itemIndex <= TotalLogs; itemIndex++)
                {
                    if (bgw != null && bgw.CancellationPending) { return false; }

                    // every 10 items we need to move to another batch
                    Int16 batchIndex = AppGlobals.Remainder((Int16)(itemIndex - 1), 10);
                    // The first window is loaded on entry, so advancing happens only at items 11,
                    // 21, 31 and so on.
                    if ((batchIndex == 0) && (itemIndex != 1))
                    {
                        if (!Write(300, 2, ModbusComms.IntegerType.Int16)) { return false; }
                    }

                    // read log entry
                    int eventBlockAddress = 302 + batchIndex * 5;

                    if (!Read(eventBlockAddress, 5)) { return false; }

                    AddRawLog(MBComms.ResultBytes);
                    // InterpretEventLog may append a [Time] field to the row AddRawLog just
                    // queued, so these two calls must stay in this order.
                    InterpretEventLog(MBComms.ResultBytes, bgw);

                }

                // exit log reading mode
                if (!Write(300, 0, ModbusComms.IntegerType.Int16)) { return false; }
                // Write outstanding logs to DB
                FlushLogs(LOG_TYPE.EVENTLOG);

                // Always returns false.
                return false;
            }

            #region #### Log Reading - Storage ####

            /// <summary>
            /// Queues a row of LogKey and the bytes as comma-separated decimal text, so {1, 200, 3}
            /// becomes "1,200,3". LogKey holds DBKey as it is at queue time; FlushLogs overwrites
            /// it once the new Logs row exists. Item 0 is LogKey and item 1 is Raw, the positions
            /// FlushLogs indexes by.
            /// </summary>
            void AddRawLog(byte[] bytes)
            {
                string sRaw = String.Join(",", bytes);

                List<DatabaseComms.ReadWriteObject> rw = new List<DatabaseComms.ReadWriteObject>();
                rw.Add(new DatabaseComms.ReadWriteObject("LogKey", DBKey, DatabaseComms.ReadWriteObject.FieldType.NumberType));
                rw.Add(new DatabaseComms.ReadWriteObject("Raw", sRaw, DatabaseComms.ReadWriteObject.FieldType.StringType));
                PendingWrites.Add(rw);
            }

            /// <summary>
            /// Both overloads add [Time] as a third field on the latest queued row, which FlushLogs
            /// reads as log[2]. The DateTime form converts through CalcSecs first.
            /// </summary>
            private void SetRawLogTime(DateTime dt)
            {
                SetRawLogTime(Convert.ToUInt32(AppGlobals.CalcSecs(dt)));
            }
            private void SetRawLogTime(uint secs)
            {
                PendingWrites.Last().Add(new DatabaseComms.ReadWriteObject("[Time]", secs, DatabaseComms.ReadWriteObject.FieldType.NumberType));
            }

            #endregion

            #region #### Log Reading - Processing ####

            public class UnexpectedLogTypeException : Exception
            {
                public UnexpectedLogTypeException() : base()
                {

                }
            }

            /// <summary>
            /// Takes one batch as ReadDataLogs builds it: 8 meta bytes, then 16-byte entries. The
            /// interval is the first 32-bit value cut to 16 bits. The start time is the second
            /// value minus the interval times (entries - 1): with interval 60, second value 10000
            /// and 48 data bytes (3 entries), the start is 10000 - 60*2 = 9880. All entries go into
            /// the working section, then a new empty section is opened for the next batch.
            /// </summary>
            bool InterpretDataLog(byte[] bytes, List<string> gasNames, List<string> gasUnits, BackgroundWorker bgw = null)
            {
                WorkingSection.CurrentSubSection.RawStartTime = 0;
                // strip first 8 bytes of meta-data for individual data blocks
                byte[] b1 = bytes.Take(8).ToArray();
                bytes = bytes.Skip(8).ToArray();

                WorkingSection.FirstSubSection.Interval = (UInt16)AppGlobals.UInt32FromBytes(b1, 0);

                WorkingSection.FirstSubSection.RawStartTime = Convert.ToInt32(AppGlobals.UInt32FromBytes(b1, 4) - ((int)WorkingSection.FirstSubSection.Interval * (bytes.Length / 16.0 - 1.0)));

                WorkingSection.FirstSubSection.Name = gasNames.ToArray();
                WorkingSection.FirstSubSection.Unit = gasUnits.ToArray();
                // parse data logs by batch of 16 bytes (4 channel reads)
                for (int i = 0; i < bytes.Length; i += 16)
                {
                    int sel = i;
                    // Picks bytes sel to sel+15 for this entry. A short tail gives fewer bytes,
                    // and RawDataLogItem.Value returns 0.0 for floats that start past the end.
                    RawDataLogItem raw = new RawDataLogItem(bytes.Where((b, index) => index >= sel && index < sel + 16).ToArray());
                    TetraDataLogItem item = (TetraDataLogItem)WorkingSection.AddLog(LOG_TYPE.DATALOG);
                    item.Type = TetraDataLogItem.LogItemType.DataEntry;
                    for (int j = 0; j <= 3; j++)
                    {
                        item.Value[j] = raw.Value(j);
                    }
                    CurrentLogs++;
                }

                if (bgw != null)
                {
                    // Progress uses the running count across all batches, so 300 of 1200 entries
                    // reports 25, and it is sent along with the finished section.
                    int iProg = Convert.ToInt32((Convert.ToDouble(CurrentLogs) / TotalLogs) * 100.0);
                    bgw.ReportProgress(iProg, WorkingSection);
                }

                WorkingSection = WorkingList.AddSection();
                return false;
            }

            /// <summary>
            /// A power-up or event-cleared record opens a new section before it is added, so each
            /// later section begins with such an event and holds the events that follow it. In the
            /// record, bytes 0-3 are the time, byte 4 the event ID, byte 5 the event byte, and
            /// bytes 6-9 one data field.
            /// </summary>
            bool InterpretEventLog(byte[] bytes, BackgroundWorker bgw = null)
            {
                RawEventLogItem raw = new RawEventLogItem(bytes);

                switch ((TetraEventType)bytes[4])
                {
                    case TetraEventType.EVENT_TYPE_POWERUP:
                    case TetraEventType.EVENT_TYPE_EVENTCLEARED:
                        WorkingSection = WorkingList.AddSection();
                        break;
                }

                TetraEventLogItem item = (TetraEventLogItem)WorkingSection.AddLog(LOG_TYPE.EVENTLOG);
                item.RawTime = raw.Time;
                item.EventID = raw.EventID;
                item.EventByte = raw.EventByte;
                // For channel events the event byte becomes the channel: 0 is CHANNEL_ONE and 3 is
                // CHANNEL_FOUR. Every other event gets DEVICE (10).
                if (ChannelEvents.Contains(raw.EventID))
                {
                    item.Channel = (TetraEventLogItem.CHANNEL_TYPE)Convert.ToInt32(raw.EventByte);
                }
                else
                {
                    item.Channel = TetraEventLogItem.CHANNEL_TYPE.DEVICE;
                }
                item.IntData = raw.IntData;
                item.FloatData = raw.FloatData;
                item.StringData = raw.StringData;
                item.Raw = String.Join(", ", raw.RawBytes);


                // Progress and the queued row's [Time] are set only when a worker is given. The
                // percentage is taken before CurrentLogs is incremented, so the first event
                // reports 0.
                if (bgw != null)
                {
                    int iProg = Convert.ToInt32((Convert.ToDouble(CurrentLogs) / TotalLogs) * 100);
                    SetRawLogTime(item.Time);
                    bgw.ReportProgress(iProg, item);
                }
                CurrentLogs++;

                return false;
            }

            #endregion

            /// <summary>
            /// For each queued batch, it skips the batch unless a raw row marks it as holding
            /// entries, and takes the first positive [Time] as firstTime. It also skips the batch
            /// if LogsExist already matches device, time, type and row count. Otherwise it creates
            /// a Logs row, points every row's LogKey at it, inserts the rows into LogData, and
            /// stores a CRC and firstTime on that Logs row.
            /// </summary>
            bool FlushLogs(LOG_TYPE type)
            {
                // Iterate through each log batch
                foreach (List<List<DatabaseComms.ReadWriteObject>> batch in PendingWritesList)
                {
                    // Get log string
                    StringBuilder sLog = new StringBuilder();
                    // UInt32.MaxValue stands for "no time found" and is what gets stored as
                    // FirstLog when no row carries one.
                    uint firstTime = UInt32.MaxValue;

                    // Check batch does actually have some entries, by checking TYPE=1 which is the only one to guarantee we have something
                    bool bValid = false;
                    foreach (var log in batch)
                    {
                        // The comma keeps the test to a first byte of exactly 1: "1,200" matches,
                        // while "12,5" and "100,5" do not.
                        if (Convert.ToString(log[1].Value).StartsWith("1,", StringComparison.Ordinal)) { bValid = true; break; };
                    }
                    if (!bValid) { continue; }


                    // Build text string to generate verification number
                    foreach (var log in batch)
                    {
                        // Only rows given [Time] have a third field. Data-log rows never get one,
                        // and event rows get one only when a worker was passed, so firstTime can
                        // stay UInt32.MaxValue.
                        if ((log.Count > 2) && (Convert.ToInt32(log[2].Value) > 0) && (firstTime == UInt32.MaxValue))
                        {
                            firstTime = Convert.ToUInt32(log[2].Value);
                            // only need to find first entry, so don't waste time looking for others
                            break;
                        }
                    }

                    // Skip if this is already in our DB
                    if (DBComms.LogsExist(Parent.Type, Parent.Serial, firstTime, Convert.ToInt32(type), batch.Count)) { continue; }

                    // Create the new log entry and get key
                    CreateNewLogEntry(type);

                    // Get logstring for verification, now we have key
                    foreach (var log in batch)
                    {
                        // Rows were queued with the DBKey held before CreateNewLogEntry, so each
                        // is repointed here at the new Logs row. Their raw strings are joined in
                        // queue order for the CRC.
                        log[0].Value = DBKey;
                        sLog.Append(log[1].Value);
                    }

                    // Write items to table
                    DBComms.WriteMultiValuesToTable("LogData", batch);

                    byte[] b = System.Text.Encoding.ASCII.GetBytes(sLog.ToString());

                    // Fill out the remaining fields and do the insert
                    List<DatabaseComms.ReadWriteObject> rw = new List<DatabaseComms.ReadWriteObject>();
                    // The CRC input is the raw strings concatenated with no separator and encoded
                    // as ASCII, so rows "1,2" and "3" hash "1,23".
                    rw.Add(new DatabaseComms.ReadWriteObject("Verify", AppGlobals.GetCRC(b), DatabaseComms.ReadWriteObject.FieldType.NumberType));
                    rw.Add(new DatabaseComms.ReadWriteObject("FirstLog", firstTime, DatabaseComms.ReadWriteObject.FieldType.NumberType));
                    string key = DBKey.ToString();
                    // Writes Verify and FirstLog to the Logs row whose ID CreateNewLogEntry just
                    // put in DBKey; the flag here is false, where that call passed true.
                    DBComms.WriteValuesToTable("Logs", rw, ref key, false, "ID");
                    DBKey = Convert.ToInt32(key);
                }

                return true;
            }

            #endregion

            #region #### RAW ITEMS ####

            private class RawLogItem
            {
                public byte[] RawBytes;
            }
            private class RawDataLogItem : RawLogItem
            {
                public RawDataLogItem(byte[] bytes) : base()
                {
                    RawBytes = bytes;
                }

                /// <summary>
                /// The floats sit at byte offsets 0, 4, 8 and 12 for channels 0-3. An offset at or
                /// past the array length returns 0.0, as idx 2 does on an 8-byte array.
                /// </summary>
                public float Value(int idx)
                {
                    // save crashing on copy length error if there are not enough bytes
                    if ((idx * 4) < RawBytes.Length)
                    {
                        byte[] b = AppGlobals.CropArray(RawBytes, idx * 4, 4, false);
                        return AppGlobals.FloatFromBytes(b, 0);
                    }
                    else
                    {
                        return 0.0f;
                    }
                }

            }

            private class RawEventLogItem : RawLogItem
            {
                public RawEventLogItem(byte[] bytes) : base()
                {
                    RawBytes = bytes;
                }

                /// <summary>
                /// StringData, IntData and FloatData all read the same bytes 6-9, as text, an
                /// unsigned integer and a float; callers choose which view to use.
                /// </summary>
                public Int32 Time { get { return (Int32)AppGlobals.UInt32FromBytes(RawBytes, 0); } }
                public TetraEventType EventID { get { return (TetraEventType)RawBytes[4]; } }
                public byte EventByte { get { return (byte)RawBytes[5]; } }
                public string StringData { get { return AppGlobals.StringFromBytes(RawBytes, 6, 4, true); } }
                public UInt32 IntData { get { return (UInt32)AppGlobals.UInt32FromBytes(RawBytes, 6); } }
                public float FloatData { get { return AppGlobals.FloatFromBytes(RawBytes, 6); } }

            }
            #endregion

            #region #### Log Storage ####
            /// <summary>
            /// Always holds at least one section: the constructor and Clear both leave a single
            /// empty one, which PerformRead relies on when it takes Sections[0].
            /// </summary>
            public class TetraLog
            {
                public List<TetraLogSection> Sections = new List<TetraLogSection>();

                public TetraLog()
                {
                    Sections.Add(new TetraLogSection());
                }
                public void Clear()
                {
                    Sections.Clear();
                    Sections.Add(new TetraLogSection());
                }
                public TetraLogSection AddSection()
                {
                    var sect = new TetraLogSection();
                    Sections.Add(sect);
                    return sect;
                }
            }

            /// <summary>
            /// Each section starts with one subsection. AddLog appends to the last one, while Time
            /// and the data-log header fields come from the first.
            /// </summary>
            public class TetraLogSection
            {
                public List<TetraLogSubSection> SubSections = new List<TetraLogSubSection>();

                public TetraLogSection()
                {
                    NewSubSection();
                }

                public void NewSubSection()
                {
                    SubSections.Add(new TetraLogSubSection());
                }

                public DateTime Time { get { return AppGlobals.CalcDate(FirstSubSection.RawStartTime); } }
                /// <summary>
                /// Sums the items across all subsections.
                /// </summary>
                public int ItemCount
                {
                    get
                    {
                        int count = 0;
                        foreach (TetraLogSubSection sect in SubSections)
                        {
                            count = count + sect.Items.Count;
                        }
                        return count;
                    }
                }
                public TetraLogSubSection FirstSubSection { get { return SubSections.First(); } }
                public TetraLogSubSection CurrentSubSection { get { return SubSections.Last(); } }

                /// <summary>
                /// Creates the item bound to this section and appends it to CurrentSubSection;
                /// callers cast the result to the matching item type.
                /// </summary>
                public TetraLogItem AddLog(LOG_TYPE type)
                {
                    TetraLogItem item = null;
                    switch (type)
                    {
                        case LOG_TYPE.DATALOG:
                            item = new TetraDataLogItem(this);
                            break;
                        case LOG_TYPE.EVENTLOG:
                            item = new TetraEventLogItem(this);
                            break;
                    }
                    CurrentSubSection.Items.Add(item);
                    return item;
                }
            }

            /// <summary>
            /// Header for data-log entries. RawStartTime is in the seconds form that CalcDate
            /// converts, Interval is the step between entries, and Name and Unit are per-channel
            /// arrays. InterpretDataLog replaces those arrays with ones holding only populated
            /// channels.
            /// </summary>
            public class TetraLogSubSection
            {
                public int RawStartTime = 0;
                public UInt16 Interval = 0;
                public string[] Name = new string[4];
                public string[] Unit = new string[4];
                public List<TetraLogItem> Items = new List<TetraLogItem>();
            }

            public class TetraLogItem
            {
                public TetraLogSection Section;
            }

            public class TetraDataLogItem : TetraLogItem
            {
                public TetraDataLogItem(TetraLogSection sect)
                {
                    Section = sect;
                }

                /// <summary>
                /// Value[j] is channel slot j (0-3) of one 16-byte entry; an unpopulated channel
                /// that was zeroed reads as 0.0.
                /// </summary>
                public float[] Value = new float[4];
                public LogItemType Type;
                public DateTime TimeStamp;
                public enum LogItemType { DataEntry, ThresholdOpen, ThresholdClose }
            }

            public class TetraEventLogItem : TetraLogItem
            {
                public TetraEventLogItem(TetraLogSection sect)
                {
                    Section = sect;
                }

                /// <summary>
                /// RawTime is the device's 32-bit time in CalcDate form, and Time converts it on
                /// each read.
                /// </summary>
                public Int32 RawTime { get; set; }
                public DateTime Time { get { return AppGlobals.CalcDate(RawTime); } }
                public TetraEventType EventID { get; set; }
                public CHANNEL_TYPE Channel { get; set; }
                public UInt16 EventByte { get; set; }
                public float FloatData { get; set; }
                public string StringData { get; set; }
                public UInt32 IntData { get; set; }
                public string Raw { get; set; }
                /// <summary>
                /// Values 0-4 line up with the event bytes used for channels; DEVICE is 10, outside
                /// that range.
                /// </summary>
                public enum CHANNEL_TYPE
                {
                    CHANNEL_ONE, CHANNEL_TWO, CHANNEL_THREE, CHANNEL_FOUR, CHANNEL_FIVE, DEVICE = 10
                }
            }
            #endregion
        }

        #endregion

        #region #### BASE OVERRIDES ####

        /// <summary>
        /// GetLanguageName casts Parent.GasDBComms to TetraDatabaseComms; if another type is there,
        /// the language name is left empty.
        /// </summary>
        protected override GasDatabaseComms InitGasDB()
        {
            return new TetraDatabaseComms(Type, DBComms.DBFactory, null);
        }
        /// <summary>
        /// Only data and event logging are reported as supported; every other feature returns
        /// false.
        /// </summary>
        public override bool SupportsFeature(FeatureType feature)
        {
            switch (feature)
            {
                case FeatureType.DataLogging:
                case FeatureType.EventLogging:
                    return true;
            }
            return false;
        }

        /// <summary>
        /// Keeps existing Bays and Channels lists and creates fresh data objects. The Language
        /// assignment goes through the overriding setter, which wraps the new object once more in
        /// LanguageData(this, value).
        /// </summary>
        protected override void InitData(Device dev)
        {
            if (Bays == null) { Bays = new List<Bay>(); }
            if (Channels == null) { Channels = new List<Channel>(); }
            Configuration = new ConfigurationData(dev);
            Identification = new IdentificationData(dev);
            Logging = new LoggingData(dev);
            Operational = new OperationalData(dev);
            Language = new LanguageData(dev);
        }

        #region #### COMMUNICATION - READ ####
        /// <summary>
        /// Virtual devices defer to the base. The configuration is read first. Channels are then
        /// created one-based up to ChannelCount only where the list is shorter: with two present,
        /// only channels 3 and 4 are added. Every channel in the list is then read. The first
        /// failure returns false before the language name is fetched.
        /// </summary>
        public override bool GetIDData()
        {
            if (IsVirtual) { return base.GetIDData(); }

            // Read Tetra specific configuration data from device
            if (!TetraConfiguration.ReadFromDevice()) { return false; }

            // Create any missing channels, then read each channel's details
            for (int idx = 0; idx < ChannelCount; idx++)
            {
                if (Channels.Count <= idx)
                {
                    Channels.Add(new TetraChannel(this, (short)(idx + 1)));
                }
            }
            foreach (TetraChannel chan in Channels)
            {
                if (!chan.ReadFromDevice()) { return false; }
            }

            LanguageData LangMan = ((LanguageData)Language);
            LangMan.GetLanguageName();
            return true;

        }
        #endregion 
        #region #### COMMUNICATION - WRITE ####

        /// <summary>
        /// whittle is CurrentChannel times 1000, the base of that channel's block, so with
        /// CurrentChannel 2 a field zero writes 1 to 2200 and a field cal writes 1 to 2201. Mute
        /// and ForceNVMSave use shared registers. Virtual devices report success without writing,
        /// and unlisted features print a message and return false.
        /// </summary>
        public override bool SetProcessState(FeatureType type, UInt16 state)
        {
            bool ret = false;
            int whittle = 0;
            if (IsVirtual) { return true; }
            //try to cope with whittle-down mode
            whittle = (CurrentChannel)*1000;
            switch (type)
            {
                case FeatureType.Mute:
                    ret = Write(104, state, ModbusComms.IntegerType.Int16);
                    break;
                case FeatureType.FieldZero:
                    ret = Write(whittle + 200, 1, ModbusComms.IntegerType.Int16);
                    break;
                case FeatureType.FieldCal:
                    ret = Write(whittle + 201, 1, ModbusComms.IntegerType.Int16);
                    break;
                case FeatureType.PellistorSaver:
                    // Pellistor saver applies only to a FlammableLEL sensor; otherwise nothing is
                    // written and false is returned. CurrentChannel is one-based here, while
                    // get_TetraChannel is zero-based.
                    if (get_TetraChannel(CurrentChannel - 1).SensorType == Convert.ToInt16(TetraSensorType.FlammableLEL))
                    {
                        // Toggle pellistor recovery mode
                        ret = Write(whittle + 105, state, ModbusComms.IntegerType.Int16);
                    }
                    break;
                case FeatureType.ForceNVMSave:
                    // for production calibration have to write and wait for save to complete,
                    // 1 second should suffice
                    Thread.Sleep(1000);
                    ret = Write(100, 1, ModbusComms.IntegerType.Int16);
                    break;

                default:
                    Console.WriteLine(type.ToString() + "SetProcessState feature not implemented!");
                    break;
            }

            return ret;
        }

        /// <summary>
        /// Returns 0xFF for features other than FieldZero, FieldCal and ProdCal, and 0 for virtual
        /// devices. FieldCal and ProdCal share register whittle + 201.
        /// </summary>
        public override UInt16 GetProcessState(FeatureType type)
        {
            UInt16 ret = 0xFF;
            if (IsVirtual) { return 0; }
            //try to cope with whittle-down mode
            int whittle = (CurrentChannel * 1000);
            switch (type)
            {
                case FeatureType.FieldZero:
                    Read(whittle + 200, 1);
                    ret = (UInt16)AppGlobals.Int16FromBytes(MBComms.ResultBytes, 0);
                    break;
                case FeatureType.FieldCal:
                case FeatureType.ProdCal:
                    Read(whittle + 201, 1);
                    ret = (UInt16)AppGlobals.Int16FromBytes(MBComms.ResultBytes, 0);
                    break;
            }
            return ret;
        }

        /// <summary>
        /// FieldCal and ProdCal write the value as a float to register whittle + 202, which is 2202
        /// for channel 2; Convert.ToSingle throws for values it cannot convert. Other features
        /// write nothing and return true.
        /// </summary>
        public override bool SetProcessValue(FeatureType type, object val)
        {
            if (IsVirtual) { return true; }
            //try to cope with whittle-down mode
            int whittle = CurrentChannel * 1000;
            switch (type)
            {
                case FeatureType.FieldCal:
                case FeatureType.ProdCal:
                    if (!Write(whittle + 202, Convert.ToSingle(val))) { return false; }
                    break;
            }
            return true;
        }

        public override object GetProcessValue(FeatureType type)
        {
            FeatureType es = type;
            return null;
        }

        /// <summary>
        /// idx is the one-based channel whose block takes the due date at idx*1000 + 203, as whole
        /// seconds since AppGlobals.BaseDate. A null date means BaseDate, so 0 is written; a date
        /// 30 days after BaseDate writes 2592000.
        /// </summary>
        public override bool SetCalDueDate(int idx, DateTime? dt)
        {
            if (dt == null) { dt = AppGlobals.BaseDate; }
            int whittle = idx * 1000;
            TimeSpan sec;
            sec = (DateTime)dt - AppGlobals.BaseDate;
            if (!Write(whittle + 203, Convert.ToInt32(sec.TotalSeconds), ModbusComms.IntegerType.UInt32)) { return false; }
            return true;
        }

        /// <summary>
        /// Falls back to the local clock for virtual devices, or when reading registers 202-203
        /// fails.
        /// </summary>
        public override DateTime GetDateTime()
        {
            DateTime sec = DateTime.Now;
            if (!IsVirtual)
            {
                // read to DateTime
                if (Read(202, 2))
                {
                    sec = AppGlobals.CalcDate(AppGlobals.Int32FromBytes(MBComms.ResultBytes, 0, true));
                }
            }
            return sec;
        }

        /// <summary>
        /// Both null and BaseDate mean the PC's current time, and dates before the code's minimum
        /// are raised to it before CalcSecs converts them for register 202. A successful result
        /// also needs the NVM save that follows, which waits one second.
        /// </summary>
        public override bool SetDateTime(DateTime? dt = null)
        {
            if (dt == null) { dt = AppGlobals.BaseDate; }
            if (dt == AppGlobals.BaseDate) { dt = DateTime.Now; }
            if (dt < new DateTime(2010, 1, 1)) { dt = new DateTime(2010, 1, 1); }
            if (!Write(202, AppGlobals.CalcSecs((DateTime)dt), ModbusComms.IntegerType.UInt32)) { return false; }
            if (!SetProcessState(FeatureType.ForceNVMSave, 1)) { return false; }
            return true;
        }
        #endregion
        #endregion
        #region #### CONFIGURATION DATA CLASS ####
        /// <summary>
        /// Settings are read as two 13-register blocks starting at 200 and 249, and written
        /// register by register for each requested section.
        /// </summary>
        public class ConfigurationData : Device.ConfigurationData
        {
            #region "Properties"
            public enum SectionID
            {
                Production, General, CalBump, Splash, Sounder, Users, DateTime, SelectedLanguage, Language
            }
            public Int16 StartupZero { get; set; }
            public TetraPumpSetting Pumped { get; set; }
            public Int16 DaylightSaving { get; set; }
            public Int16 ConfidenceBlip { get; set; }
            public Int16 ConfidenceLED { get; set; }
            public Int16 PellistorRestartAllowed { get; set; }
            public Int16 LockOnCalDue { get; set; }
            public Int16 SelectedLanguage { get; set; }
            public Int16 Alarm1Tune { get; set; }
            public Int16 Alarm2Tune { get; set; }
            public Int16 TWATune { get; set; }
            public Int16 DisplayContrast { get; set; }
            public Image SplashImage { get; set; }
            public float PumpmALimit { get; set; }
            public uint OneButtonCalibrationInterval { get; set; }
            public UInt16 OneButtonCalibrationStabTime { get; set; }
            public Int16 OneButtonCalibrationEnabled { get; set; }
            public UInt16 BumpStabTime { get; set; }
            public Int16 LimitedLifeControl { get; set; }
            public Int16 LimitedLifeRemaining { get; set; }
            public Int16 DataLoggingEnabled { get; set; }
            public Int16 DataLoggingInterval { get; set; }
            #endregion
            public ConfigurationData(Device par) : base(par)
            {

            }

            public override string TableName
            {
                get { return "Tetra_Configuration"; }
            }


            public override bool ReadFromDevice()
            {
                byte[] b = null;

                // startup/general 200 - 212
                if (!Read(200, 13)) { return false; }
                b = MBComms.ResultBytes;
                StartupZero = AppGlobals.Int8FromBytes(b, 1);
                Pumped = (TetraPumpSetting)AppGlobals.Int16FromBytes(b, 2);
                DateTime a = AppGlobals.CalcDate(AppGlobals.Int32FromBytes(b, 4, true));
                // Boolean-like settings are held as -1 for true and 0 for false.
                DaylightSaving = AppGlobals.BoolFromBytes(b, 8) ? (short)-1 : (short)0;
                ConfidenceBlip = AppGlobals.Int16FromBytes(b, 10);
                PellistorRestartAllowed = AppGlobals.BoolFromBytes(b, 12) ? (short)-1 : (short)0;
                LockOnCalDue = AppGlobals.Int16FromBytes(b, 14);
                SelectedLanguage = AppGlobals.Int16FromBytes(b, 16);
                Alarm1Tune = AppGlobals.Int16FromBytes(b, 18);
                Alarm2Tune = AppGlobals.Int16FromBytes(b, 20);
                TWATune = AppGlobals.Int16FromBytes(b, 22);
                DisplayContrast = AppGlobals.Int16FromBytes(b, 24);

                // one button cal / data logging 249 - 261
                if (!Read(249, 13)) { return false; }
                b = MBComms.ResultBytes;
                PumpmALimit = AppGlobals.FloatFromBytes(b, 0);
                // The device holds the interval in seconds, and it is kept here in whole days with
                // truncation: 604800 gives 7 and 90000 gives 1. WriteToDevice multiplies it back
                // by 86400.
                OneButtonCalibrationInterval = Convert.ToUInt32(AppGlobals.UInt32FromBytes(b, 4) / 60 / 60 / 24);
                OneButtonCalibrationStabTime = (UInt16)AppGlobals.Int16FromBytes(b, 8);
                OneButtonCalibrationEnabled = AppGlobals.BoolFromBytes(b, 10) ? (short)-1 : (short)0;
                BumpStabTime = (UInt16)AppGlobals.Int16FromBytes(b, 12);
                ConfidenceLED = AppGlobals.Int16FromBytes(b, 14);
                LimitedLifeControl = AppGlobals.Int16FromBytes(b, 16);
                LimitedLifeRemaining = AppGlobals.Int16FromBytes(b, 18);
                DataLoggingEnabled = AppGlobals.Int16FromBytes(b, 22);
                DataLoggingInterval = AppGlobals.Int16FromBytes(b, 24);

                return true;
            }

            public override bool ReadFromDatabase()
            {
                return true;
            }

            public override bool WriteToDatabase(bool insert = false)
            {
                return true;
            }

            /// <summary>
            /// Null sections write nothing and return false. Only General and SelectedLanguage are
            /// handled, and other SectionID values are ignored. A failed write stops there and
            /// returns false, leaving later registers unwritten.
            /// </summary>
            public override bool WriteToDevice(List<int> sections = null, BackgroundWorker thread = null)
            {
                if ((sections == null)) { return false; }

                // write settings that aren't production
                if (sections.Contains((int)SectionID.General))
                {
                    if (thread != null) { thread.ReportProgress(0, "WritingGeneralData"); }

                    if (!Write(200, StartupZero, ModbusComms.IntegerType.Int16)) { return false; }
                    if (!Write(204, ConfidenceBlip, ModbusComms.IntegerType.Int16)) { return false; }
                    if (!Write(205, PellistorRestartAllowed, ModbusComms.IntegerType.Int16)) { return false; }
                    if (!Write(206, LockOnCalDue, ModbusComms.IntegerType.Int16)) { return false; }
                    if (!Write(211, DisplayContrast, ModbusComms.IntegerType.Int16)) { return false; }

                    // Days go back to seconds, so 7 becomes 604800.
                    if (!Write(250, Convert.ToInt32(OneButtonCalibrationInterval) * 60 * 60 * 24, ModbusComms.IntegerType.UInt32)) { return false; }
                    if (!Write(251, (int)OneButtonCalibrationStabTime, ModbusComms.IntegerType.Int16)) { return false; }
                    if (!Write(252, (int)OneButtonCalibrationEnabled, ModbusComms.IntegerType.Int16)) { return false; }
                    if (!Write(253, (int)BumpStabTime, ModbusComms.IntegerType.Int16)) { return false; }
                    if (!Write(254, (int)ConfidenceLED, ModbusComms.IntegerType.Int16)) { return false; }

                    // write logging interval AFTER data logging enabled (otherwise data logging state will revert to previous and could wipe out set-up)
                    if (!Write(257, DataLoggingEnabled, ModbusComms.IntegerType.Int16)) { return false; }
                    // The interval is sent only when logging is enabled, after a 500 ms pause
                    // following the enable write.
                    if (DataLoggingEnabled != 0)
                    {
                        Thread.Sleep(500);
                        if (!Write(259, DataLoggingInterval, ModbusComms.IntegerType.Int16)) { return false; }
                    }

                }
                if (sections.Contains((int)SectionID.SelectedLanguage))
                {
                    if (!Write(207, SelectedLanguage, ModbusComms.IntegerType.Int16)) { return false; }
                }
                return true;
            }
        }
        #endregion
    }
}
