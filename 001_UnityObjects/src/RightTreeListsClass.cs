/*
 * Wraps a COM object with Add and Delete members. Their DispIds are 1 and 2, not the 3 and 4 used
 * by the similar list classes, so each number must stay exactly as declared for dispatch to reach
 * the right member.
 */
namespace UnityObjects {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [Guid("586F5BAC-94D5-425A-AC24-B2CD315AA03C")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    [ComImport]
    public class RightTreeListsClass : IRightTreeLists, RightTreeLists {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(1)]
        public virtual extern void Add();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(2)]
        public virtual extern void Delete([In] int index);
    }
}
