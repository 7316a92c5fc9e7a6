/*
 * Join kinds passed to COM as integers. jtNone is 0, which is the default value.
 */
namespace UnityObjects {
    using System;
    using System.Runtime.InteropServices;

    [Guid("6D4C6395-3407-46C8-A3FB-FF0F30574033")]
    public enum TableJoinType {
        jtNone        = 0,
        jtLeftOuter   = 1,
        jtRightOuter  = 2
    }
}
