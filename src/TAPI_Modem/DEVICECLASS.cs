/*
 * Gives four device classes fixed int values that COM callers pass and receive as plain integers.
 */
namespace TAPI_Modem
{
    using System;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;

    [Guid("685B87D3-B869-4BBB-8297-E0A829158058")]
    public enum DEVICECLASS
    {
        COMMDATA = 0x16,
        WAVEIN = 1,
        WAVEINOUT = 4,
        WAVEOUT = 2
    }
}
