/*
 * Resets a device to factory settings chosen by device type and OEM, then applies brand-specific
 * values on top. Load casts the generic device to the concrete class named by the type argument
 * and hands it to a per-OEM routine. Each routine calls LoadDefaults first, then writes
 * splash-screen text. The Gas-Pro routines also clear every bay and channel assignment, so no
 * sensor is left mapped.
 */
using System;

using Renriren;
using Renriren.Device;

using static Renriren.Controls.LicenseManager;

namespace Renriren.Controls;

public class DefaultConfig
{
    /// <summary>
    /// The device must really be of the class named by type, or the cast throws
    /// InvalidCastException. A device type or OEM not listed here falls through with no change at
    /// all, not even LoadDefaults.
    /// </summary>
    public static void Load(Renriren.Device.Device device, DeviceType type, CompanyType oem)
    {
        switch (type)
        {
            case DeviceType.T4:
                T4 t4 = (T4)device;
                switch (oem)
                {
                    case CompanyType.Renriren:
                    case CompanyType.RenrirenService:
                        RenrirenT4(t4);
                        break;
                    case CompanyType.Cynorel:
                        CynorelT4(t4);
                        break;
                    default: break;
                }
                break;
            case DeviceType.GasPro:
                GasPro gp = (GasPro)device;
                switch (oem)
                {
                    case CompanyType.Renriren:
                    case CompanyType.RenrirenService:
                        RenrirenGasPro(gp);
                        break;
                    case CompanyType.RALRINOR:
                        RALRINORGasPro(gp);
                        break;
                    case CompanyType.Cynorel:
                        CynorelGasPro(gp);
                        break;
                    default: break;
                }
                break;
        }
    }

    private static void RenrirenT4(T4 device)
    {
        // The overrides below are written after LoadDefaults, so they are the values left in place
        // when Load returns.
        device.LoadDefaults();

        // Configuration is cast to Harmony.ConfigurationData, so the device must hold that type
        // for this to succeed.
        Harmony.ConfigurationData conf = (Harmony.ConfigurationData)device.Configuration;

        conf.Splash1Enable = 1;
        conf.Splash1Line1 = "RENRIREN";
        conf.Splash1Line2 = "DETECTING GAS, SAVING LIVES";
    }

    private static void RenrirenGasPro(GasPro device)
    {
        device.LoadDefaults();

        Harmony.ConfigurationData conf = (Harmony.ConfigurationData)device.Configuration;

        conf.Splash1Enable = 1;
        conf.Splash1Image = My_Project.Resources.splash_renriren;
        conf.Splash1Line1 = "Renriren";
        conf.Splash1Line2 = "Detecting Gas, Saving Lives";

        // Every bay is emptied and unlinked from both of its channels, and each channel's sensor
        // ID is zeroed, so the unit starts with no sensors assigned.
        foreach (HarmonyBay bay in device.Bays)
        {
            bay.SensorType = Harmony.BAYTYPE.NONE;
            bay.ChannelAID = 0;
            bay.ChannelBID = 0;
        }
        foreach (HarmonyChannel ch in device.Channels)
        {
            ch.SensorID = 0;
        }
    }

    private static void CynorelT4(T4 device)
    {
        device.LoadDefaults();

        Harmony.ConfigurationData conf = (Harmony.ConfigurationData)device.Configuration;

        conf.Splash1Enable = 1;
        conf.Splash1Line1 = "CYNOREL";
        conf.Splash1Line2 = "  T4  ";

        // The enum member is converted to a 16-bit integer before it is stored in the
        // configuration field.
        conf.StartupZeroAction = Convert.ToInt16(Harmony.AUTOZERO_EVENT.START);
        conf.CalDueLockout = 0;
        conf.ConfidenceEnable = 4;
        conf.UserConfigAdjust = 0;

        conf.BumpTestIntermittentInterval = 180;
        conf.BumpLock = 0;
        conf.GlobalBumpTestEnable = 2;

        conf.HomeScreenMode = 0;
        conf.HomeScreenFlip = 0;

        // Every channel gets the same calibration interval of 450; after that, only the channel
        // returned for 2 has STWA set to 200.
        foreach (HarmonyChannel ch in device.Channels)
        {
            ch.CalInterval = 450;
        }
        device.get_HarmonyChannel(2).STWA = 200.0f;
    }

    private static void CynorelGasPro(GasPro device)
    {
        device.LoadDefaults();

        Harmony.ConfigurationData conf = (Harmony.ConfigurationData)device.Configuration;

        conf.Splash1Enable = 1;
        conf.Splash1Image = global::Renriren.Controls.My_Project.Resources.splash_cynorel;
        conf.Splash1Line1 = "CYNOREL";
        conf.Splash1Line2 = "   Cynorel Gas-Pro";

        // Same bay and channel clearing as the Renriren Gas-Pro reset.
        foreach (HarmonyBay bay in device.Bays)
        {
            bay.SensorType = Harmony.BAYTYPE.NONE;
            bay.ChannelAID = 0;
            bay.ChannelBID = 0;
        }
        foreach (HarmonyChannel ch in device.Channels)
        {
            ch.SensorID = 0;
        }
    }

    private static void RALRINORGasPro(GasPro device)
    {
        // Follows the same steps as the other Gas-Pro resets and differs only in the splash image
        // and the two text lines.
        device.LoadDefaults();

        Harmony.ConfigurationData conf = (Harmony.ConfigurationData)device.Configuration;

        conf.Splash1Enable = 1;
        conf.Splash1Image = global::Renriren.Controls.My_Project.Resources.splash_ralrinor;
        conf.Splash1Line1 = "Northgate Sensing";
        conf.Splash1Line2 = "The Analyser People";

        foreach (HarmonyBay bay in device.Bays)
        {
            bay.SensorType = Harmony.BAYTYPE.NONE;
            bay.ChannelAID = 0;
            bay.ChannelBID = 0;
        }
        foreach (HarmonyChannel ch in device.Channels)
        {
            ch.SensorID = 0;
        }
    }
}
