/*
 * Wraps a COM object that declares only Add. TypeLibFunc 0x40 is the FHidden flag, which hides Add
 * from type-library browsers while leaving it callable.
 */
namespace UnityObjects {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("32F99727-10B6-4CCB-B597-6965D105D62C")]
    [ComImport]
    public class StLnInfoListClass : IStLnInfoList, StLnInfoList {
        [DispId(203)]
        [TypeLibFunc(0x40)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Add();
    }
}
