/*
 * Enums with fixed Guid attributes and explicit integer values, so COM clients see stable type
 * identities and codes for connection, language, cash boxes, device model and devices.
 */
namespace LormeLor
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// GuidAttribute fixes the COM identity of each enum; changing it presents a different type.
    /// </summary>
    [Guid("64CC7291-E027-454E-9BD9-D2C6E5225393")]
    public enum ConnTypes
    {

        HostMachine = 0,


        BackOffice = 1,
    }

    [Guid("D8EEBB07-EED6-4906-AECB-2E531E3C58A6")]
    public enum Idiomas
    {

        /// <summary>
        /// Numbering starts at 1, so a default zero value names no language.
        /// </summary>
        Esp = 1,


        Eng = 2,
    }

    [Guid("EC455EC9-1ECF-455D-BDFD-383582AEC4BE")]
    public enum LC_CashBox
    {

        LCCB_Coins = 1,


        LCCB_Notes = 2,


        /// <summary>
        /// Value 5 is not 1 OR 2, so it cannot be built from the other flags.
        /// </summary>
        LCCB_All = 5,
    }

    [Guid("2802F45A-01FB-492E-8D9B-6102C0A3DF24")]
    public enum LC_CashBox_State
    {

        LCCBS_OK = 0,


        LCCBS_Almost_Full = 1,


        LCCBS_Full = 2,
    }

    [Guid("43E22F68-AB1F-43C0-8DFC-CEA98F026EDF")]
    public enum LC_CashBoxes
    {

        /// <summary>
        /// Each member equals its box number; zero names no box.
        /// </summary>
        CashBox_1 = 1,


        CashBox_2 = 2,


        CashBox_3 = 3,


        CashBox_4 = 4,
    }

    [Guid("165EEBCA-8597-4819-80A6-7B4CA2A27B18")]
    public enum LC_DeviceType
    {

        LCDT_900 = 0,


        LCDT_1000 = 1,
    }

    [Guid("7D9C80CE-FE73-444D-9C01-4369B49D3700")]
    public enum LC_Logical_Devices
    {

        LCLD_CoinValidator = 1,


        LCLD_CoinDispenser = 2,


        LCLD_NoteRecycler = 3,
    }

    [Guid("71D114CD-EEC8-48B9-80FF-181E442BEBD2")]
    public enum LC_Smart_Devices
    {

        LCSD_CoinHopper = 1,


        LCSD_NoteFloat = 2,


        LCSD_NotePayout = 3,


        LCSD_PCB = 4,
    }
}
