/*
 * Names eight terminal modes whose values are the distinct bits 1 through 0x80, so OR-ing all of
 * them gives 0xFF and any set fits in one byte.
 */
namespace TAPI_Modem
{
    using System;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;

    [Guid("03193255-4A8B-42A6-B82C-A89FD579FD2B")]
    public enum LINETERMMODE
    {
        LINETERMMODE_BUTTONS = 1,
        LINETERMMODE_DISPLAY = 4,
        LINETERMMODE_HOOKSWITCH = 0x10,
        LINETERMMODE_LAMPS = 2,
        LINETERMMODE_MEDIABIDIRECT = 0x80,
        LINETERMMODE_MEDIAFROMLINE = 0x40,
        LINETERMMODE_MEDIATOLINE = 0x20,
        LINETERMMODE_RINGER = 8
    }
}
