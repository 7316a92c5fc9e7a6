/*
 * Wraps a COM collection of SelectField items. New adds a field by name and alias, and the
 * indexer, Delete and Clear act on the list held in the COM object.
 */
namespace UnityObjects {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("B2777557-57E8-40D6-969C-95ECBA9398BB")]
    [ComImport]
    public class SelectClauseClass : ISelectClause, SelectClause {
        [DispId(503)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Delete([In] int index);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(504)]
        public virtual extern void Clear();
        /// <summary>
        /// DispId 0 makes this the default member for late-bound indexing.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(0)]
        [SpecialName]
        public virtual extern SelectField get_Item([In] int index);
        /// <summary>
        /// Both fieldName and FieldAlias are passed as BSTRs. The created item is returned as a
        /// SelectField interface.
        /// </summary>
        [DispId(1)]
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern SelectField New([In, MarshalAs(UnmanagedType.BStr)] string fieldName, [In, MarshalAs(UnmanagedType.BStr)] string FieldAlias);
    }
}
