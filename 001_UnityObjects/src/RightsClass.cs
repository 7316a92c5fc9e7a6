/*
 * Wraps a COM object that can be filled by name or by number and then read and written by index.
 * The bool results of GetRightsByName, GetRightsByNumber and Update come from the COM object, as
 * do Get's values, and Set writes through to it. This code does not show whether Update must
 * follow Set.
 */
namespace UnityObjects {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComImport]
    [Guid("752D7223-A515-4D1A-9BEA-E1CFB3715039")]
    public class RightsClass : IRights, Rights {
        /// <summary>
        /// AName is sent as a BSTR. ARightType and AOwner are 16-bit shorts, so only values from
        /// -32768 to 32767 can be passed.
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool GetRightsByName([In, MarshalAs(UnmanagedType.BStr)] string AName, [In] short ARightType, [In] short AOwner);
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool GetRightsByNumber([In] short ANumber, [In] short ARightType, [In] short AOwner);
        [DispId(8)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Get([In] int index);
        /// <summary>
        /// The bool uses the default COM interop marshaling for method parameters, which is
        /// VARIANT_BOOL.
        /// </summary>
        [DispId(9)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Set([In] int index, [In] bool Value);
        [DispId(10)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Update();
    }
}
