/*
 * Wraps a COM collection of Role items. It covers deleting, clearing, indexed access, creating a
 * new item and refreshing, and all of this work is done in the COM object. Delete and Clear use
 * DispIds 503 and 504, the same as the other collection classes here.
 */
namespace UnityObjects {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [Guid("F56E2F2E-CF60-4D6E-9E7C-54542922F548")]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComImport]
    public class RolesClass : IRoles, Roles {
        [DispId(503)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Delete([In] int index);
        [DispId(504)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Clear();
        /// <summary>
        /// This get_Item has DispId 301, not 0, so it is not the default member. Late-bound callers
        /// must name it rather than index the object directly.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(301)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [SpecialName]
        public virtual extern Role get_Item([In] int index);
        /// <summary>
        /// Returns a Role wrapper created by the COM object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(302)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern Role NewRole();
        [DispId(303)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Refresh();
    }
}
