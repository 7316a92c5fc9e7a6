/*
 * Wraps a single COM-backed item whose Post and Delete members return bool results from the COM
 * object. CollectObjects returns an Objects interface built by that same object.
 */
namespace UnityObjects {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [Guid("AF565802-35B7-44C9-9D66-0DB7271B9D5C")]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComImport]
    public class RoleClass : IRole, Role {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(304)]
        public virtual extern bool Post();
        [DispId(305)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Delete();
        /// <summary>
        /// The result is marshaled as a COM interface pointer and wrapped as Objects.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(306)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern Objects CollectObjects();
    }
}
