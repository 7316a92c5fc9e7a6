/*
 * Wraps a COM collection of QueryField items. Removing, clearing and indexed access are all
 * carried out inside the COM object, reached through DispIds 503, 504 and 0.
 */
namespace UnityObjects {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [Guid("8CE59C1B-12FD-40C9-B9C5-880A15494FE2")]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComImport]
    public class QueryFieldsClass : IQueryFields, QueryFields {
        [DispId(503)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Delete([In] int index);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(504)]
        public virtual extern void Clear();
        /// <summary>
        /// DispId 0 makes get_Item the default member, so late-bound callers that index the object
        /// reach it. SpecialName marks it as a property accessor.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [SpecialName]
        [DispId(0)]
        public virtual extern QueryField get_Item([In] int index);
    }
}
