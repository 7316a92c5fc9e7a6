/*
 * Wraps a creatable COM object with one declared member, InternalLoad, which the runtime forwards
 * under DispId 6 with FieldInfo as a 32-bit integer.
 */
namespace UnityObjects {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [Guid("A57D4C46-DE7E-4CD5-A6A0-4108F1919658")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    [ComImport]
    public class QueryFieldClass : IQueryField, QueryField {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(6)]
        public virtual extern void InternalLoad([In] int FieldInfo);
    }
}
