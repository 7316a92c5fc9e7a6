/*
 * Wraps a COM collection of Relation items. Deleting by index, clearing and indexed access all run
 * in the COM object. InternalLoad takes no arguments, so whatever it loads is chosen by the COM
 * object's own state.
 */
namespace UnityObjects {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [Guid("A161095A-FF6E-4EA4-9933-B0B6761D01CD")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    [ComImport]
    public class RelationsClass : IRelations, Relations {
        [DispId(503)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Delete([In] int index);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(504)]
        public virtual extern void Clear();
        /// <summary>
        /// DispId 0 makes this the default member, so late-bound indexing lands on get_Item.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [SpecialName]
        [DispId(0)]
        public virtual extern Relation get_Item([In] int index);
        /// <summary>
        /// DispId 2 identifies InternalLoad to late-bound callers.
        /// </summary>
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void InternalLoad();
    }
}
