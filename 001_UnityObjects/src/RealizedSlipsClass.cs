/*
 * Wraps a creatable COM object with two forwarded members, Add and Delete, and neither returns a
 * value. A failing HRESULT from either call therefore reaches the caller as an exception.
 */
namespace UnityObjects {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComImport]
    [Guid("D3770F7D-CE06-4827-8652-C0E9038B1210")]
    public class RealizedSlipsClass : IRealizedSlips, RealizedSlips {
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Add();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(4)]
        public virtual extern void Delete([In] int index);
    }
}
