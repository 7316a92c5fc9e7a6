/*
 * Lists comparison operators as integer values visible to COM. roNone is zero, so it is the value
 * of any unset field of this type.
 */
namespace UnityObjects {
    using System;
    using System.Runtime.InteropServices;

    [Guid("D1336C53-FD32-4E8F-AF7B-82644DF16FFD")]
    public enum RelationalOperator {
        roNone                = 0,
        roEqual               = 1,
        roNotEqual            = 2,
        roGreaterThan         = 3,
        roGreaterThanOrEqual  = 4,
        roLessThan            = 5,
        roLessThanOrEqual     = 6
    }
}
