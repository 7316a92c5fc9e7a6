/*
 * Wraps a creatable COM object whose Add and Delete members the runtime forwards under DispIds 3
 * and 4. Neither member returns a value, so a failing HRESULT surfaces as an exception.
 */
namespace UnityObjects {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [Guid("B537F14D-8652-46B1-A333-35E9FC0CB688")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    [ComImport]
    public class RefListsClass : IRefLists, RefLists {
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Add();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(4)]
        public virtual extern void Delete([In] int index);
    }
}
