/*
 * Wraps a COM collection of TradeGroup items. It exposes two delete members and two clear members
 * under different DispIds, plus an indexer and New. Each call is routed to the COM object by its
 * DispId, so Delete and Delete_ reach separate COM members.
 */
namespace UnityObjects {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [Guid("0DFB3A4A-D1C1-460C-AD8F-872B434CEF37")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    [ComImport]
    public class TradeGroupsClass : ITradeGroups, TradeGroups {
        [DispId(503)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Delete([In] int index);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(504)]
        public virtual extern void Clear();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(0)]
        [SpecialName]
        public virtual extern TradeGroup get_Item([In] int index);
        /// <summary>
        /// Delete_ has the same int parameter as Delete but returns void. C# cannot overload on
        /// return type alone, so the two names must differ. Dispatch uses DispId 1 here against 503
        /// for Delete.
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Delete_([In] int index);
        /// <summary>
        /// Clear_ has the same empty parameter list as Clear, which is why the two need different
        /// names. It dispatches under DispId 2 instead of 504.
        /// </summary>
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Clear_();
        /// <summary>
        /// Returns a TradeGroup interface for an item created by the COM object.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern TradeGroup New();
    }
}
