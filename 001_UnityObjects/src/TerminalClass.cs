/*
 * Wraps a single COM item whose Post and Delete members return bool results from the COM object.
 * They use DispIds 12 and 13, and both numbers must stay as declared for dispatch to work.
 */
namespace UnityObjects {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [Guid("2EF1C8B0-A3ED-4929-9622-AC3B6AB52A03")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    [ComImport]
    public class TerminalClass : ITerminal, Terminal {
        [DispId(12)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Post();
        [DispId(13)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Delete();
    }
}
