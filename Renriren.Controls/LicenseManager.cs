using System;
using System.Windows.Forms;
using System.Collections.Generic;
using Renriren.Device;
using Microsoft.VisualBasic.FileIO;
using System.Linq;
using System.Runtime.InteropServices;
using System.IO;
using System.Text;
using System.Threading;
using Renriren.Controls;
using Microsoft.Win32;

namespace Renriren.Controls
{
    /// <summary>
    /// Represents the Renriren License Manager class for providing varied
    /// functionality based on the software license configuration.
    /// </summary>
    public sealed class LicenseManager
    {
        /// <summary>
        /// List of applications that are covered by the licensing system.
        /// </summary>
        private enum ApplicationType
        {
            None = 0,
            DetectorsPro = 1,
            PortablesPro = 2,
            PanelsPro = 3,
            FGAPro = 4
        }

        /// <summary>
        /// List of all available license levels
        /// </summary>
        public enum LicenseType
        {
            Standard = 0,
            UNUSED_LEVEL_1 = 1,
            UNUSED_LEVEL_2 = 2,
            UNUSED_LEVEL_3 = 3,
            CalTech = 4,
            UNUSED_LEVEL_5 = 5,
            Fleet = 6,
            UNUSED_LEVEL_7 = 7,
            Service = 8,
            UNUSED_LEVEL_9 = 9,
            UNUSED_LEVEL_A = 10,
            UNUSED_LEVEL_B = 11,
            Production = 12,
            UNUSED_LEVEL_D = 13,
            UNUSED_LEVEL_E = 14,
            Developer = 15,
            Trauma = 16,
        }

        /// <summary>
        /// List of companies who have default branding in the software.
        /// </summary>
        public enum CompanyType
        {
            COMPANY_0 = 0,
            COMPANY_1 = 1,
            RALRINOR = 2,
            COMPANY_3 = 3,
            COMPANY_4 = 4,
            Cynorel = 5,
            COMPANY_6 = 6,
            Draravo = 7,
            COMPANY_8 = 8,
            COMPANY_9 = 9,
            Meldetec = 10,
            COMPANY_B = 11,
            Renriren = 12,
            RenrirenUSA = 13,
            RenrirenService = 14,
            COMPANY_E = 15,
            COMPANY_F = 16
        }

        /// <summary>
        /// List of actions taken on a control when the active license level is too low.
        /// </summary>
        public enum LicenseAction
        {
            None = 0,
            Hide = 1,
            ReadOnly = 2,
            Enable = ReadOnly,
            Locked = ReadOnly,
            NoAccess = Hide
        }

        /// <summary>
        /// Class used to represent a software control that is affected by the license level.
        /// </summary>
        private class LicensedControl
        {
            /// <summary>
            /// Reference to the actual control
            /// </summary>
            public ILicensable Control { get; set; }

            /// <summary>
            /// The minimum license level required to NOT perform the action
            /// </summary>
            public LicenseType Level { get; set; }

            /// <summary>
            /// The action that will be taken on the control based on the license level
            /// </summary>
            public LicenseAction Action { get; set; }

            /// <summary>
            /// Reference to the parent license manager
            /// </summary>
            public LicenseManager Parent { get; set; }

            /// <summary>
            /// Class constructor
            /// </summary>
            /// <param name="par">The parent license manager</param>
            /// <param name="ctrl">The control to manage</param>
            /// <param name="lvl">The license level</param>
            /// <param name="actn">The action to take if the license level is not high enough</param>
            public LicensedControl(LicenseManager par, ILicensable ctrl, int lvl, LicenseAction actn)
            {
                Parent = par;
                Control = ctrl;
                Level = (LicenseType)lvl;
                Action = actn;
            }

            /// <summary>
            /// Performs a write level check and adjusts the control accordingly. 
            /// </summary>
            public void ApplyAction()
            {
                switch (Action)
                {
                    case LicenseAction.Hide:
                        if (Control is ToolStripMenuItem)
                        {
                            ((ToolStripMenuItem)Control).Visible = (int)Parent.Type >= (int)Level;
                        }
                        else
                        {
                            ((Control)Control).Visible = (int)Parent.Type >= (int)Level;
                        }
                        break;
                    case LicenseAction.ReadOnly:
                        if (Control is ToolStripMenuItem)
                        {
                            ((ToolStripMenuItem)Control).Enabled = (int)Parent.Type >= (int)Level;
                        }
                        else
                        {
                            ((Control)Control).Enabled = (int)Parent.Type >= (int)Level;
                            if (Control.GetType() == typeof(TextBox))
                            {
                                ((TextBox)Control).IsReadOnly = (int)Parent.Type < (int)Level;
                            }
                            else if (Control.GetType() == typeof(DateTimePicker))
                            {
                                ((DateTimePicker)Control).IsReadOnly = (int)Parent.Type < (int)Level;
                            }
                            else
                            {
                                ((Control)Control).Enabled = (int)Parent.Type >= (int)Level;
                            }
                        }
                        break;
                }

                if (Control is Control)
                {
                    ((Control)Control).Refresh();
                }
            }
        }

        // we want the license manager to contain license information
        #region LICENSING
        /// <summary>
        /// The application name used to determine the application type
        /// </summary>
        private string ApplicationName { get; set; }

        /// <summary>
        /// The current active license level
        /// </summary>
        public LicenseType Type { get { return _Type; } }

        /// <summary>
        /// The current active license levels expiry date.
        /// </summary>
        public DateTime LicenseExpiryDate
        {
            get
            {
                return DateTime.Now.AddYears(1);
            }
        }

        /// <summary>
        /// The active license OEM branding information
        /// </summary>
        public CompanyType Company
        {
            get
            {
              return DefaultOEM;
            }
        }

        /// <summary>
        /// Gets the latest recorded date the software has been executed. 
        /// </summary>
        private DateTime Latest
        {
            get
            {
                DateTime l = DateTime.Now;
                DateTime r = AppGlobals.CalcDate(Convert.ToInt32(AppGlobalsModule.AppSettings.GetSetting("Licensing", "Latest", Convert.ToString(AppGlobals.CalcSecs(DateTime.Now)))));

                if (l.CompareTo(r) < 0)
                {
                    l = r;
                }
                else
                {
                    AppGlobalsModule.AppSettings.SaveSetting("Licensing", "Latest", AppGlobals.CalcSecs(l).ToString());
                }
                return l;
            }
        }

        // License Variables
        LicenseType _Type;
        DateTime _LicenseExpiryDate;
        CompanyType _Company;

        /// <summary>
        /// Loads the default licensing OEM information from the registry.
        /// </summary>
        public CompanyType DefaultOEM
        {
            get
            {
                CompanyType retVal = CompanyType.COMPANY_0;

                if (Thread.CurrentThread.CurrentCulture.Name.ToString().Split('-').Last() == "US")
                {
                    retVal = CompanyType.RenrirenUSA;
                }
                else
                {
                    retVal = CompanyType.Meldetec;
                }

                RegistryKey reg = Registry.LocalMachine.OpenSubKey("Software");
                if (
                    reg != null
                    && reg.GetSubKeyNames().Contains("Renriren")
                    )
                {
                    reg = reg.OpenSubKey("Renriren");
                    if (
                        reg != null
                        && reg.GetSubKeyNames().Contains(Application.ProductName)
                        )
                    {
                        reg = reg.OpenSubKey(Application.ProductName);
                        if (
                            reg != null
                            && reg.GetValueNames().Contains("OEM")
                            )
                        {
                            retVal = (CompanyType)reg.GetValue("OEM");
                        }
                    }
                }

                if (retVal == CompanyType.RenrirenService)
                {
                    retVal = CompanyType.Renriren;
                }
                return retVal;
            }
        }
        #endregion

        /// <summary>
        /// Class constructor.
        /// </summary>
        /// <param name="appName">The name to use to determine the program license type</param>
        public LicenseManager(string appName)
        {
            ApplicationName = appName;
        }

        /// <summary>
        /// Obtains the volume information for the given root path.
        /// </summary>
        /// <param name="lpRootPathName">The volume on which to check</param>
        /// <param name="lpVolumeNameBuffer">Unused</param>
        /// <param name="nVolumeNameSize">Unused</param>
        /// <param name="lpVolumeSerialNumber">The information to return</param>
        /// <param name="lpMaximumComponentLength">Unused</param>
        /// <param name="lpFileSystemFlags">Unused</param>
        /// <param name="lpFileSystemNameBuffer">Unused</param>
        /// <param name="nFileSystemNameSize">Unused</param>
        /// <returns>Non-zero if the operation is sucessful, otherwise 0</returns>
        [DllImport("kernel32", SetLastError = true, CharSet = CharSet.Ansi)]
        private static extern int GetVolumeInformation(string lpRootPathName, string lpVolumeNameBuffer, int nVolumeNameSize, ref int lpVolumeSerialNumber, ref int lpMaximumComponentLength, ref int lpFileSystemFlags, string lpFileSystemNameBuffer, int nFileSystemNameSize);

        /// <summary>
        /// GetVolumeInformation where kernel32 is there; elsewhere (Mono) the volume serial is
        /// taken from the first eight hex digits of the machine's id.
        /// </summary>
        private static int VolumeInformation(string lpRootPathName, string lpVolumeNameBuffer, int nVolumeNameSize, ref int lpVolumeSerialNumber, ref int lpMaximumComponentLength, ref int lpFileSystemFlags, string lpFileSystemNameBuffer, int nFileSystemNameSize)
        {
            try
            {
                return GetVolumeInformation(lpRootPathName, lpVolumeNameBuffer, nVolumeNameSize, ref lpVolumeSerialNumber, ref lpMaximumComponentLength, ref lpFileSystemFlags, lpFileSystemNameBuffer, nFileSystemNameSize);
            }
            catch (DllNotFoundException)
            {
                lpVolumeSerialNumber = Convert.ToInt32(File.ReadAllText("/etc/machine-id").Substring(0, 8), 16);
                return 1;
            }
        }

        /// <summary>
        /// Uses the key to license the application
        /// </summary>
        /// <param name="key">The key associated with the software</param>
        /// <returns></returns>
        public bool DecodeKey(string key)
        {
            string ID, IDHash, Date, LevelBytes, CompanyBytes, CRC, Alt1, Alt2;

            Alt1 = key.Length == 20 ? key.Substring(8, 1) : "";
            Alt2 = key.Length == 20 ? key.Substring(15, 1) : "";

            if (key.Length != 20 || Alt1 != "-" || Alt2 != "-")
            {
                _Type = LicenseType.Standard;
                _LicenseExpiryDate = DateTime.Today.AddDays(-1);
                _Company = DefaultOEM;
                return false;
            }

            bool retVal = false;

            ID = Rotate(key.Substring(0, 8));
            IDHash = Rotate(key.Substring(9, 4));
            int expTimer = Convert.ToInt32(IDHash, 16);
            DateTime exp = new DateTime(1970, 1, 1).AddDays(expTimer);
            LevelBytes = key.Substring(13, 1);
            CompanyBytes = key.Substring(14, 1);
            CRC = key.Substring(16);

            string testString = Rotate(ID) + Rotate(IDHash) + LevelBytes + CompanyBytes;
            string testCrc = StringToStrCRC(testString);

            if (ID != GenerateID() || CRC != testCrc)
            {
                _Type = LicenseType.Standard;
                _LicenseExpiryDate = DateTime.Today.AddDays(-1);
                _Company = DefaultOEM;
            }
            else
            {
                if (exp < Latest)
                {
                    _Type = LicenseType.Standard;
                    _LicenseExpiryDate = DateTime.Today.AddDays(-1);
                    _Company = (CompanyType)int.Parse(CompanyBytes, System.Globalization.NumberStyles.HexNumber);
                }
                else
                {
                    _Type = (LicenseType)int.Parse(LevelBytes, System.Globalization.NumberStyles.HexNumber);
                    _Company = (CompanyType)int.Parse(CompanyBytes, System.Globalization.NumberStyles.HexNumber);
                    _LicenseExpiryDate = _Company == CompanyType.RenrirenService ? DateTime.Now.AddYears(1) : exp;
                    retVal = true;
                }
            }
            return retVal;
        }

        /// <summary>
        /// Gets the associated license level of the application software based on provided name.
        /// </summary>
        /// <returns>An associated license type</returns>
        private ApplicationType GetAppType()
        {
            switch (ApplicationName)
            {
                case "Detectors-Pro":
                    return ApplicationType.DetectorsPro;
                case "Portables-Pro":
                    return ApplicationType.PortablesPro;
                case "Panels-Pro":
                    return ApplicationType.PanelsPro;
                default:
                    return ApplicationType.None;
            }
        }

        /// <summary>
        /// Returns a string of given length composed of blank space
        /// </summary>
        /// <param name="length">The size of the output string</param>
        /// <returns>A string of given length composed of blank space</returns>
        private string BlankString(int length)
        {
            string retVal = "";
            for (int i = 1; i <= length; i++)
            {
                retVal += " ";
            }
            return retVal;
        }

        /// <summary>
        /// Checks the system serial information and produces a unique identification number
        /// based on the information aquired.
        /// </summary>
        /// <returns>A serial number to identify the current system</returns>
        public string GenerateID()
        {
            string ID = "";
            Int32 serialNumber = 0;
            int maximumComponentLength = 0;
            int fileSystemFlags = 0;
            uint ulID = 0;

            foreach (DriveInfo drive in FileSystem.Drives)
            {
                if (drive.DriveType == DriveType.Fixed)
                {
                    try
                    {
                        if (VolumeInformation(drive.Name, BlankString(14), 14,
                            ref serialNumber, ref maximumComponentLength, ref fileSystemFlags,
                            BlankString(32), 32) != 0)
                        {
                            byte[] bytes = new byte[4];
                            Renriren.Device.AppGlobals.AddInt32ToArray(ref bytes, 0, serialNumber, false);
                            ulID = Renriren.Device.AppGlobals.UInt32FromBytes(bytes, 0);
                            ulID += Renriren.Device.AppGlobals.GetCRC(Encoding.ASCII.GetBytes(ApplicationName));
                            ulID -= ulID % 16 - Convert.ToUInt32(GetAppType());
                            ID = ulID.ToString("X");

                            while (ID.Length < 8)
                            {
                                ID = "0" + ID;
                            }
                        }
                        else
                        {
                            AppGlobals.RenrirenMessageBox("Failed Getting Vol Info");
                        }
                        return ID;
                    }
                    catch (Exception e)
                    {
                        continue;
                    }
                }
            }
            throw new Exception("Could not generate software ID.");
        }

        /// <summary>
        /// Rotates hex characters and returns new string
        /// </summary>
        /// <param name="txt">The text to calculate from</param>
        /// <returns>The new string from old characters</returns>
        private string Rotate(string txt)
        {
            txt = txt.ToUpper();
            string retVal = "";

            foreach (char c in txt)
            {
                if (c == '0')
                {
                    retVal += "8";
                }
                else if (c == '1')
                {
                    retVal += "9";
                }
                else if (c == '2')
                {
                    retVal += "A";
                }
                else if (c == '3')
                {
                    retVal += "B";
                }
                else if (c == '4')
                {
                    retVal += "C";
                }
                else if (c == '5')
                {
                    retVal += "D";
                }
                else if (c == '6')
                {
                    retVal += "E";
                }
                else if (c == '7')
                {
                    retVal += "F";
                }
                else if (c == '8')
                {
                    retVal += "0";
                }
                else if (c == '9')
                {
                    retVal += "1";
                }
                else if (c == 'A')
                {
                    retVal += "2";
                }
                else if (c == 'B')
                {
                    retVal += "3";
                }
                else if (c == 'C')
                {
                    retVal += "4";
                }
                else if (c == 'D')
                {
                    retVal += "5";
                }
                else if (c == 'E')
                {
                    retVal += "6";
                }
                else if (c == 'F')
                {
                    retVal += "7";
                }
            }

            return retVal;
        }

        /// <summary>
        /// Converts a string to its corresponding byte array
        /// </summary>
        /// <param name="str">The string to translate</param>
        /// <returns>The corrosponding byte array</returns>
        private byte[] StringToBytes(string str)
        {
            byte[] retVal = new byte[str.Length];

            for (int i = 0; i < str.Length; i++)
            {
                retVal[i] = BitConverter.GetBytes(str[i])[0];
            }

            return retVal;
        }

        /// <summary>
        /// Gets the CRC for the string
        /// </summary>
        /// <param name="str">The string to calculate</param>
        /// <returns>The CRC</returns>
        private UInt16 StringToCRC(string str)
        {
            return Renriren.Device.AppGlobals.GetCRC(StringToBytes(str));
        }

        /// <summary>
        /// Gets the CRC for the string in a string format
        /// </summary>
        /// <param name="str">The string to calculate</param>
        /// <returns>The CRC in string form</returns>
        private string StringToStrCRC(string str)
        {
            UInt16 crc = StringToCRC(str);
            string retVal = crc.ToString("X");

            while (retVal.Length < 4)
            {
                retVal += "F";
            }

            return retVal.Substring(0, 4);
        }

        /// <summary>
        /// Creates or modifies a licensable control from the license manager
        /// </summary>
        /// <param name="ctrl">The control to modify</param>
        /// <param name="level">The license level required to view the control without the action</param>
        /// <param name="action">The action to take if the level is too low to fully use the control</param>
        public void SetLicensedControl(ILicensable ctrl, LicenseType level, LicenseAction action)
        {
            LicensedControl mtrl = null;
            if (LicensedControls.ContainsKey(ctrl))
            {
                mtrl = LicensedControls[ctrl];
                mtrl.Level = level;
                mtrl.Action = action;
            }
            else
            {
                mtrl = new LicensedControl(this, ctrl, (Int32)level, action);
                LicensedControls.Add(ctrl, mtrl);
            }

            mtrl.ApplyAction();
        }

        /// <summary>
        /// List of controls affected by the license manager
        /// </summary>
        private Dictionary<ILicensable, LicensedControl> LicensedControls = new Dictionary<ILicensable, LicensedControl>();

        /// <summary>
        /// Performs a license check on all controls affected by the license manager.
        /// </summary>
        public void RefreshControls()
        {
            foreach (LicensedControl ctrl in LicensedControls.Values)
            {
                try
                {
                    ctrl.ApplyAction();
                }
                catch (Exception)
                {
                }
            }
        }
    }
}
