/*
 * Declares managed wrappers for COM classes so .NET code can work with User, UserOptions, Users,
 * WareHouse, WareHouses and WorkOrdLists objects held by a COM server. Each class has ComImport
 * and a CLSID Guid, so `new` asks COM to create the object and the CLR hands back a runtime
 * callable wrapper. Every method is extern with InternalCall, so no managed body runs and each
 * call goes to the COM object. The collection classes return items as interface pointers that the
 * CLR wraps again. A caller can therefore take a User or WareHouse from get_Item or
 * NewUser/NewWareHouse and call Post or Delete on it.
 */
namespace UnityObjects {
    /// <summary>
    /// ClassInterfaceType.None means the CLR builds no class interface for UserClass, so its
    /// members are reached through IUser and User; FCanCreate marks the class as creatable through
    /// COM.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.Guid("B76ED740-C3F5-4197-B053-2236C547FE3C")]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class UserClass : IUser, User {
        
        /// <summary>
        /// The bool comes straight back from the COM object, and the wrapper adds no check of its
        /// own; a failing HRESULT surfaces as a COMException, while a false result simply passes to
        /// the caller.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(15)]
        public virtual extern bool Post();
        
        /// <summary>
        /// Late-bound callers reach Post and Delete through DispIds 15 and 16, so changing these
        /// numbers breaks IDispatch calls that use them.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(16)]
        public virtual extern bool Delete();
        
        /// <summary>
        /// get_Roles and set_Roles share DispId 301 because together they form one indexed
        /// property: a read calls the getter with index, and a write calls the setter with index
        /// and a short Value.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialName()]
        [System.Runtime.InteropServices.DispId(301)]
        public virtual extern short get_Roles([System.Runtime.InteropServices.InAttribute()] int index);
        
        /// <summary>
        /// InAttribute on both parameters marshals them only into the call, and nothing is copied
        /// back to the caller.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialName()]
        [System.Runtime.InteropServices.DispId(301)]
        public virtual extern void set_Roles([System.Runtime.InteropServices.InAttribute()] int index, [System.Runtime.InteropServices.InAttribute()] short Value);
    }

    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.Guid("6BE7D2A1-E415-4C39-A321-D73346E20B60")]
    public class UserOptionsClass : IUserOptions, UserOptions {
        
        /// <summary>
        /// ReadUserOptions and UpdateUserOptions both take uNr as a short, so only values from
        /// -32768 to 32767 can be passed.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(247)]
        public virtual extern void ReadUserOptions([System.Runtime.InteropServices.InAttribute()] short uNr);

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(248)]
        public virtual extern void UpdateUserOptions([System.Runtime.InteropServices.InAttribute()] short uNr);
    }

    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.Guid("BF37354A-32BF-41B6-BD0B-D55593373842")]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class UsersClass : IUsers, Users {
        
        /// <summary>
        /// DispIds 503, 504, 0, 1 and 2 repeat in WareHousesClass; DispIds need only be unique
        /// within one interface, so the two collections do not clash.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(503)]
        public virtual extern bool Delete([System.Runtime.InteropServices.InAttribute()] int index);
        
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(504)]
        public virtual extern void Clear();
        
        /// <summary>
        /// DispId 0 is DISPID_VALUE, the default member, so late-bound callers can write users(i)
        /// instead of users.Item(i); the returned pointer is wrapped as a User interface.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialName()]
        [System.Runtime.InteropServices.DispId(0)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern User get_Item([System.Runtime.InteropServices.InAttribute()] int index);
        
        /// <summary>
        /// The result is marshaled as an interface and wrapped, so Post or Delete can be called on
        /// it directly.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern User NewUser();
        
        /// <summary>
        /// Refresh returns nothing, so a failure shows up only as a COMException raised from a
        /// failing HRESULT.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(2)]
        public virtual extern void Refresh();
    }

    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.Guid("4ACDC2C3-13CC-4BC9-97C6-5860E3F329AE")]
    public class WareHouseClass : IWareHouse, WareHouse {
        
        /// <summary>
        /// WareHouseClass mirrors UserClass, but its Post and Delete sit at DispIds 10 and 11
        /// rather than 15 and 16, so late-bound code cannot reuse one class's numbers for the
        /// other.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(10)]
        public virtual extern bool Post();
        
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(11)]
        public virtual extern bool Delete();
    }

    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.Guid("D06ECBFE-8D6E-426B-8AD1-92531E2DB6BF")]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class WareHousesClass : IWareHouses, WareHouses {
        
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(503)]
        public virtual extern bool Delete([System.Runtime.InteropServices.InAttribute()] int index);
        
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(504)]
        public virtual extern void Clear();
        
        /// <summary>
        /// As with UsersClass.get_Item, DispId 0 makes this the default member, and the item comes
        /// back as a WareHouse interface.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialName()]
        [System.Runtime.InteropServices.DispId(0)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern WareHouse get_Item([System.Runtime.InteropServices.InAttribute()] int index);
        
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern WareHouse NewWareHouse();
        
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(2)]
        public virtual extern void Refresh();
    }

    /// <summary>
    /// WorkOrdListsClass has the same ComImport and ClassInterface setup as the other classes, so
    /// COM creates it from its Guid and callers use IWorkOrdLists or WorkOrdLists.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.Guid("C02E5C27-3BBE-4E7C-B157-6D20B40C3BEE")]
    public class WorkOrdListsClass : IWorkOrdLists, WorkOrdLists {
        
        /// <summary>
        /// Unlike NewUser and NewWareHouse, Add returns nothing, so the caller gets no object back
        /// from it.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1)]
        public virtual extern void Add();
        
        /// <summary>
        /// This Delete returns void, unlike the bool-returning Delete(int) on Users and WareHouses,
        /// so only a failing HRESULT, raised as a COMException, reports a problem.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(2)]
        public virtual extern void Delete([System.Runtime.InteropServices.InAttribute()] int index);
    }
}
