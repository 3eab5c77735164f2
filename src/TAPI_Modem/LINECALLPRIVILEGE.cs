/*
 * Names three call privilege levels as the single-bit values 1, 2 and 4, so they can be combined
 * by bitwise OR.
 */
namespace TAPI_Modem
{
    using System;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;

    [Guid("C0F6D5DB-CCEF-41F1-B0D3-580051477B1F")]
    public enum LINECALLPRIVILEGE
    {
        LINECALLPRIVILEGE_MONITOR = 2,
        LINECALLPRIVILEGE_NONE = 1,
        LINECALLPRIVILEGE_OWNER = 4
    }
}
