/*
 * Base class for portable instruments that holds bay and channel lists and routes
 * channel-addressed process calls. Each channel overload first selects the channel through
 * SetChannel, then passes the call to the matching overload without a channel. Virtual devices
 * skip the selection step. The characterisation setters throw UnoverriddenException in this class,
 * so a concrete model has to supply them.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;

namespace Renriren.Device
{
    public partial class Portable : Device
    {
        public List<Bay>       Bays     = new List<Bay>();
        public List<Channel>   Channels = new List<Channel>();

        public virtual IdentificationData Identification { get; set; }
        /// <summary>
        /// The base class reports four bays and no channels; models override these counts.
        /// </summary>
        public virtual int BayCount { get { return 4; } }

        public virtual int ChannelCount { get { return 0; } }
        protected int CurrentChannel { get; set; }

        public virtual bool SetCalDueDate(int idx, DateTime? dt)
        {
            if (!dt.HasValue)
            {
                dt = AppGlobals.BaseDate;
            }
            throw new UnoverriddenException();
        }

        /// <summary>
        /// All three overloads throw here; a model must override the one its callers use.
        /// </summary>
        public virtual bool SetGasCharacterisation(int index, List<int> sections = null, BackgroundWorker thread = null)
        {
            throw new UnoverriddenException();
        }
        public virtual bool SetGasCharacterisation(int index, int id, BackgroundWorker thread = null)
        {
            throw new UnoverriddenException();
        }
        public virtual bool SetGasCharacterisation(int index, CharacterisationData charData, BackgroundWorker thread = null)
        {
            throw new UnoverriddenException();
        }

        public virtual void LoadDefaults()
        {
        }

        /// <summary>
        /// For virtual devices the channel argument is not used, and the call goes straight to the
        /// two-argument overload.
        /// </summary>
        public override bool SetProcessState(FeatureType type, ushort state, ushort channel)
        {
            if (!IsVirtual)
            {
                if (!SetChannel(channel))
                {
                    return false;
                }
            }
            return SetProcessState(type, state);
        }

        public override bool SetProcessValue(FeatureType type, object val, ushort channel)
        {
            if (!IsVirtual)
            {
                if (!SetChannel(channel))
                {
                    return false;
                }
            }
            return SetProcessValue(type, val);
        }

        public override ushort GetProcessState(FeatureType type, ushort channel)
        {
            if (!IsVirtual)
            {
                if (!SetChannel(channel))
                {
                    // 255 is returned instead of a state when channel selection fails.
                    return 255;
                }
            }
            return GetProcessState(type);
        }

        public override object GetProcessValue(FeatureType type, ushort channel)
        {
            if (!IsVirtual)
            {
                if (!SetChannel(channel))
                {
                    // When channel selection fails, the result is a boxed false rather than a
                    // feature value.
                    return false;
                }
            }
            return GetProcessValue(type);
        }

        /// <summary>
        /// The base version only records idx and always succeeds; an override can return false to
        /// stop the calling method before it reaches the device.
        /// </summary>
        protected virtual bool SetChannel(ushort idx)
        {
            CurrentChannel = idx;
            return true;
        }

        public class CharacterisationData : DeviceDataObject
        {
            public int DBKey { get; set; }

            public CharacterisationData(Device dev) : base(dev) { }
        }

        public class IdentificationData : DeviceDataObject
        {
            /// <summary>
            /// Defaults to the local time at construction until it is set.
            /// </summary>
            public DateTime DateOfManufacture { get; set; } = DateTime.Now;

            public IdentificationData(Device par) : base(par) { }
        }
    }
}
