/*
 * Holds a line device's capabilities in a struct whose fields are laid out in declaration order
 * for native code.
 */
namespace TAPI_Modem
{
    using System;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;

    /// <summary>
    /// Pack = 4 caps alignment at four bytes, so the BSTR pointer DeviceName sits at offset 12,
    /// right after the six shorts, in both 32- and 64-bit processes.
    /// </summary>
    [StructLayout(LayoutKind.Sequential, Pack = 4), Guid("2D63E710-D70B-4E41-B1A4-5E9F17793F92")]
    public struct LineDevCap
    {
        public short MediaUnknown;
        public short MediaInteractivevoice;
        public short MediaAutomatedvoice;
        public short MediaDatamodem;
        public short MediaG3fax;
        public short TapiCapability;
        [MarshalAs(UnmanagedType.BStr)]
        public string DeviceName;
        public int MaxRate;
        public short Voice;
        public short MonitorDigits;
        public short GenerateDigits;
    }
}
