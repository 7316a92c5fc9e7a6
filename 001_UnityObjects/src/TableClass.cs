/*
 * Wraps a COM table object. GetTableName returns a name from a pair of shorts, and InternalLoad
 * loads the table from an index and a TableType.
 */
namespace UnityObjects {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None)]
    [ComImport]
    [Guid("64A14634-1310-476D-BEFC-FE3E826BDAB8")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class TableClass : ITable, Table {
        /// <summary>
        /// FirmNr and PeriodNr are 16-bit shorts, and the name comes back as a BSTR.
        /// </summary>
        [DispId(6)]
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern string GetTableName([In] short FirmNr, [In] short PeriodNr);
        /// <summary>
        /// TblType is passed to COM as its underlying integer, from 0 to 2.
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void InternalLoad([In] int index, [In] TableType TblType);
    }
}
