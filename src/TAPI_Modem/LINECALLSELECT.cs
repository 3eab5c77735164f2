/*
 * Picks whether a request targets a line, an address or a call, using the single bits 1, 2 and 4.
 */
namespace TAPI_Modem
{
    using System;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;

    [Guid("4C00B18E-F03A-4E17-8BA1-D272A04EBA24")]
    public enum LINECALLSELECT
    {
        LINECALLSELECT_ADDRESS = 2,
        LINECALLSELECT_CALL = 4,
        LINECALLSELECT_LINE = 1
    }
}
