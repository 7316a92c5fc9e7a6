/*
 * Sort directions: soAsc is 0, which makes it the default, and soDesc is 1.
 */
namespace UnityObjects {
    using System;
    using System.Runtime.InteropServices;

    [Guid("B3BA15C6-150D-440C-937E-76AE36A78026")]
    public enum SortOrderType {
        soAsc  = 0,
        soDesc = 1
    }
}
