/*
 * Wraps a COM collection of Terminal items with delete, clear, indexed access, creation and
 * refresh. Unlike the sibling collections, get_Item uses DispId 1 and so is not the default
 * member.
 */
namespace UnityObjects {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [Guid("B0CF3C0B-099A-4A16-A9DE-95A3C4DC2F5D")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    [ComImport]
    public class TerminalsClass : ITerminals, Terminals {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(503)]
        public virtual extern bool Delete([In] int index);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(504)]
        public virtual extern void Clear();
        /// <summary>
        /// Because the DispId is 1 rather than 0, late-bound callers cannot reach this by default
        /// indexing and must call Item by name.
        /// </summary>
        [SpecialName]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(1)]
        public virtual extern Terminal get_Item([In] int index);
        /// <summary>
        /// Returns a new Terminal interface created inside the COM object.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern Terminal NewTerminal();
        /// <summary>
        /// Refresh takes no arguments and returns no value, so what it reloads is decided by the
        /// COM object.
        /// </summary>
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Refresh();
    }
}
