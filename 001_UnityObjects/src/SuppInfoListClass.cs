/*
 * Wraps a COM object with a single member, Add, at DispId 203. The FHidden flag (0x40) keeps Add
 * out of type-library browsing but still lets callers bind to it.
 */
namespace UnityObjects {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComImport]
    [Guid("1124792F-224A-495A-BB0F-A6C69E5E6CDE")]
    public class SuppInfoListClass : ISuppInfoList, SuppInfoList {
        [TypeLibFunc(0x40)]
        [DispId(203)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Add();
    }
}
