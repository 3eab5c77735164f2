/*
 * Names the handset, speaker and headset hookswitch devices as bits 1, 2 and 4, which can be OR-ed
 * into one mask.
 */
namespace TAPI_Modem
{
    using System;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;

    [Guid("705BBA4F-720C-4A9F-97FF-5596BEC2ED7D")]
    public enum PHONEHOOKSWITCHDEV
    {
        PHONEHOOKSWITCHDEV_HANDSET = 1,
        PHONEHOOKSWITCHDEV_HEADSET = 4,
        PHONEHOOKSWITCHDEV_SPEAKER = 2
    }
}
