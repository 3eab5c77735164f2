/*
 * Names five hookswitch modes as the distinct bits 1 through 0x10; ONHOOK is 1 and UNKNOWN is
 * 0x10, so a mask holding all of them is 0x1F.
 */
namespace TAPI_Modem
{
    using System;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;

    [Guid("9FA6522C-C75F-4DAB-8DF8-AE9BF270C5C6")]
    public enum PHONEHOOKSWITCHMODE
    {
        PHONEHOOKSWITCHMODE_MIC = 2,
        PHONEHOOKSWITCHMODE_MICSPEAKER = 8,
        PHONEHOOKSWITCHMODE_ONHOOK = 1,
        PHONEHOOKSWITCHMODE_SPEAKER = 4,
        PHONEHOOKSWITCHMODE_UNKNOWN = 0x10
    }
}
