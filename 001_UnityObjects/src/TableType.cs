/*
 * Table scope codes from 0 to 2, sent to COM as integers through TableClass.InternalLoad.
 */
namespace UnityObjects {
    using System;
    using System.Runtime.InteropServices;

    [Guid("2A5CE56A-FD8D-4486-B371-958D3D145782")]
    public enum TableType {
        ttGlobal  = 0,
        ttMaster  = 1,
        ttPeriod  = 2
    }
}
