/*
 * Wraps a COM collection of Table items with delete, clear and indexed access. All of these run in
 * the COM object under the same DispIds the other collection classes use.
 */
namespace UnityObjects {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [Guid("70DF9284-9BFB-4461-B318-0FE0193D67AA")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComImport]
    [ClassInterface(ClassInterfaceType.None)]
    public class TablesClass : ITables, Tables {
        [DispId(503)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Delete([In] int index);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(504)]
        public virtual extern void Clear();
        /// <summary>
        /// DispId 0 makes get_Item the default member, so indexing a late-bound Tables object
        /// resolves here.
        /// </summary>
        [DispId(0)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        [SpecialName]
        public virtual extern Table get_Item([In] int index);
    }
}
