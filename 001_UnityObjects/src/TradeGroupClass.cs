/*
 * Wraps a single COM item with one member, Post, at DispId 5. It returns a bool that the COM
 * object reports.
 */
namespace UnityObjects {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("109B6A69-0960-48EC-9425-E3238E8BC3AD")]
    [ComImport]
    public class TradeGroupClass : ITradeGroup, TradeGroup {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(5)]
        public virtual extern bool Post();
    }
}
