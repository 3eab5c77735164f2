/*
 * Lists thirteen media modes, each a distinct single bit from 2 up to 0x2000.
 */
namespace TAPI_Modem
{
    using System;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;

    [Guid("E445A91B-E43E-4CB2-858F-6EF6FDD4EA39")]
    public enum LINEMEDIAMODE
    {
        /// <summary>
        /// Because no two values share a bit, a set of modes fits in one int: DATAMODEM | G3FAX
        /// gives 0x30, and (mask &amp; 0x20) != 0 then detects G3FAX.
        /// </summary>
        LINEMEDIAMODE_ADSI = 0x2000,
        LINEMEDIAMODE_AUTOMATEDVOICE = 8,
        LINEMEDIAMODE_DATAMODEM = 0x10,
        LINEMEDIAMODE_DIGITALDATA = 0x100,
        LINEMEDIAMODE_G3FAX = 0x20,
        LINEMEDIAMODE_G4FAX = 0x80,
        LINEMEDIAMODE_INTERACTIVEVOICE = 4,
        LINEMEDIAMODE_MIXED = 0x1000,
        LINEMEDIAMODE_TDD = 0x40,
        LINEMEDIAMODE_TELETEX = 0x200,
        LINEMEDIAMODE_TELEX = 0x800,
        LINEMEDIAMODE_UNKNOWN = 2,
        LINEMEDIAMODE_VIDEOTEX = 0x400
    }
}
