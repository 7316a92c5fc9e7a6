/*
 * Exposes a creatable COM object to managed code. The class has no fields or bodies, so the
 * runtime forwards each call to the COM object. Members are matched by the DispId on each one, not
 * by the order they are declared in. FieldByName returns a QueryField, which links this type to
 * the QueryField objects declared alongside it. Any state kept between calls lives in the COM
 * object.
 */
namespace UnityObjects {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("93E3B481-6018-4C56-901E-9D1459C3A256")]
    [ComImport]
    public class QueryClass : IQuery, Query {
        /// <summary>
        /// The field name is passed to COM as a BSTR, and the result comes back as a COM interface
        /// pointer wrapped as QueryField.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(10)]
        public virtual extern QueryField FieldByName([In, MarshalAs(UnmanagedType.BStr)] string fieldName);
        [DispId(6)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Execute();
        [DispId(7)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool OpenDirect();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(8)]
        public virtual extern void Close();
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool First();
        [DispId(9)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Next();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(11)]
        public virtual extern bool Previous();
        [DispId(12)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Last();
        /// <summary>
        /// ADate uses the default COM marshaling for DateTime, which is an OLE Automation date. The
        /// string result returns as a BSTR.
        /// </summary>
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(13)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern string GetDateString([In] DateTime ADate);
    }
}
