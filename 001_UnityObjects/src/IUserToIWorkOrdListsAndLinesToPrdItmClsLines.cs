/*
 * Declares managed bindings to COM types described by a type library: dual interfaces for users,
 * user options, warehouses and work order lists, creatable coclasses for several collections and
 * periods, a logical operator enum, and a helper class whose numeric functions return VARIANTs.
 * Every method carries MethodImplOptions.InternalCall and has no managed body, so the runtime
 * forwards each call to the underlying COM object. Early-bound callers reach members through
 * vtable slots, and late-bound callers reach them through the DispId values. No state is kept in
 * managed code; all data lives in the COM objects these wrappers front.
 */
namespace UnityObjects {
    /// <summary>
    /// ComImport with this Guid makes IUser stand for the COM interface of that IID, and the
    /// runtime passes the Guid to QueryInterface when a wrapper is cast to IUser, so it must match
    /// the type library exactly. FDual with FDispatchable means the interface is reachable both
    /// through its vtable and through IDispatch.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("CDD576F5-EF42-4182-9474-4E9CD432D60E")]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FDual | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface IUser : ICollectionItem {
        /// <summary>
        /// These declarations do not use PreserveSig, so a failing HRESULT is thrown as an
        /// exception and the bool is the separate result the component returns. The order of
        /// methods in this interface fixes the vtable slot each one binds to, so inserting or
        /// reordering members would misroute early-bound calls.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(15)]
        bool Post();
        
        /// <summary>
        /// Takes no index because it acts on this item itself, unlike IUsers.Delete, which removes
        /// by position.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(16)]
        bool Delete();
        
        /// <summary>
        /// get_Roles and set_Roles share DispId 301 because they are the get and put halves of one
        /// indexed dispatch property, told apart by invoke kind; C# calls them as plain methods,
        /// e.g. get_Roles(2) reads entry 2 and set_Roles(2, v) writes it.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(301)]
        short get_Roles([System.Runtime.InteropServices.In()] int index);
        
        /// <summary>
        /// Returns nothing, so an out-of-range index or rejected value can only surface as an
        /// exception raised from a failing HRESULT.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(301)]
        void set_Roles([System.Runtime.InteropServices.In()] int index, [System.Runtime.InteropServices.In()] short Value);
    }
    
    /// <summary>
    /// Has no base interface, unlike IUser and IUsers, and exposes just the two calls below, both
    /// keyed by the same short uNr.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("5C5ABF50-FFDF-4EEC-A006-D15CB0AFAFE9")]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FDual | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface IUserOptions {
        /// <summary>
        /// Neither call returns a value, so whatever is read or written stays on the COM object's
        /// side and is reached through its other members.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(247)]
        void ReadUserOptions([System.Runtime.InteropServices.In()] short uNr);
        
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(248)]
        void UpdateUserOptions([System.Runtime.InteropServices.In()] short uNr);
    }
    
    /// <summary>
    /// Same collection shape as IWareHouses, with get_Item and NewUser typed to return User rather
    /// than a generic item.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("B041414A-5D06-416D-AEF4-25C083A74F66")]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FDual | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface IUsers : ICollection {
        /// <summary>
        /// Delete(int) at DispId 503 and Clear at 504 recur with these same DispIds on every
        /// collection type in this file, so late-bound code can call them the same way on any of
        /// them.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(503)]
        bool Delete([System.Runtime.InteropServices.In()] int index);
        
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(504)]
        void Clear();
        
        /// <summary>
        /// DispId 0 is DISPID_VALUE, which makes get_Item the default member: late-bound callers
        /// can index the collection directly without naming Item. MarshalAs Interface wraps the
        /// returned COM pointer as a User.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(0)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        User get_Item([System.Runtime.InteropServices.In()] int index);
        
        /// <summary>
        /// Returns the new entry through the same interface marshalling as get_Item; the DispIds 1
        /// and 2 used here for the creator and Refresh recur on IWareHouses and PeriodsClass.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        User NewUser();
        
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(2)]
        void Refresh();
    }
    
    /// <summary>
    /// Has the same Post and Delete pair as IUser but at DispIds 10 and 11 rather than 15 and 16;
    /// dispatch IDs are scoped per interface, so the differing numbers do not conflict.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("A32AB9DF-8A65-4128-99BE-E9AE2F3EBB66")]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FDual | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface IWareHouse : ICollectionItem {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(10)]
        bool Post();
        
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(11)]
        bool Delete();
    }
    
    /// <summary>
    /// Mirrors IUsers member for member, DispIds included, with WareHouse as the item type.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("49BA2103-5177-4AEB-ADE3-62ADEE0B9117")]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FDual | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface IWareHouses : ICollection {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(503)]
        bool Delete([System.Runtime.InteropServices.In()] int index);
        
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(504)]
        void Clear();
        
        /// <summary>
        /// DispId 0 again makes this the default member, so late-bound code can write
        /// warehouses(i).
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(0)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        WareHouse get_Item([System.Runtime.InteropServices.In()] int index);
        
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        WareHouse NewWareHouse();
        
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(2)]
        void Refresh();
    }
    
    /// <summary>
    /// Derives from no interface and has only a void Add with no arguments and a void Delete by
    /// index, at DispIds 1 and 2.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("E2A9B02C-F8AF-4368-8FBA-B9244DCFC359")]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FDual | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface IWorkOrdLists {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1)]
        void Add();
        
        /// <summary>
        /// Returns void, unlike the bool Delete(int) on the collection types, so a failure here
        /// shows up only as an exception.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(2)]
        void Delete([System.Runtime.InteropServices.In()] int index);
    }
    
    /// <summary>
    /// ClassInterfaceType.None adds no generated class interface, and FCanCreate marks the coclass
    /// as creatable, so new LinesClass() asks COM to create an instance using this Guid as the
    /// CLSID. Callers then work through ILines or Lines.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("2CEC70DC-2946-4BAB-8906-8C601391BEAB")]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    public class LinesClass : ILines, Lines {
        /// <summary>
        /// Each extern method on this ComImport class implements the matching member of the
        /// interfaces it lists, and the runtime forwards the call to the COM object rather than
        /// running managed code.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(503)]
        public virtual extern bool Delete([System.Runtime.InteropServices.In()] int index);
        
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(504)]
        public virtual extern void Clear();
        
        /// <summary>
        /// Returns the fields of one line as a DataFields interface; as the default member at
        /// DispId 0, it can be indexed directly by late-bound callers.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(0)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern DataFields get_Item([System.Runtime.InteropServices.In()] int index);
        
        /// <summary>
        /// DeleteLine(index) at DispId 1 is a separate dispatch member from the inherited
        /// Delete(index) at 503, though both take an index and return bool.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1)]
        public virtual extern bool DeleteLine([System.Runtime.InteropServices.In()] int index);
        
        /// <summary>
        /// AppendLine takes no position, while AddLine at DispId 301 takes an index.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(2)]
        public virtual extern bool AppendLine();
        
        /// <summary>
        /// Both strings are marshalled as BSTRs. When locCode and lOMtd are omitted, C# inserts the
        /// declared defaults at each call site, so changing them here affects only callers that are
        /// built again.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(3)]
        public virtual extern bool AddSeriLots([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string slCode, [System.Runtime.InteropServices.In()] double amount, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string locCode = "", [System.Runtime.InteropServices.In()] short lOMtd = -1);
        
        /// <summary>
        /// The price comes back through the out parameter, while the int return is a separate
        /// value, so a caller must supply a variable, e.g. GetStockLinePrice(t, out double p), and
        /// read both.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(4)]
        public virtual extern int GetStockLinePrice([System.Runtime.InteropServices.In()] short prcTyp, out double price);
        
        /// <summary>
        /// Takes an index, unlike AppendLine, and reports through its bool the result the component
        /// returns.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(301)]
        public virtual extern bool AddLine([System.Runtime.InteropServices.In()] int index);
        
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(302)]
        public virtual extern void RefreshContent();
        
        /// <summary>
        /// Same as AddSeriLots plus a required int Indx, which sits before the optional pair
        /// because C# requires optional parameters to come last. A call with four arguments fills
        /// slCode, amount, Indx and locCode and leaves lOMtd at -1.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(303)]
        public virtual extern bool AppendSeriLots([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string slCode, [System.Runtime.InteropServices.In()] double amount, [System.Runtime.InteropServices.In()] int Indx, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string locCode = "", [System.Runtime.InteropServices.In()] short lOMtd = -1);
    }
    
    /// <summary>
    /// The Guid ties this enum to its type library definition. The values cross the COM boundary as
    /// plain integers.
    /// </summary>
    [System.Runtime.InteropServices.Guid("E0AD4797-7D2F-4BF7-84B0-35482E0B9D6B")]
    public enum LogicalOperator {
        /// <summary>
        /// Members take implicit values in declaration order: loNone 0, loAND 1, loOR 2, loNOT 3.
        /// Reordering or inserting a member would change the number sent to COM and so change its
        /// meaning.
        /// </summary>
        loNone,
        
        loAND,
        
        loOR,
        
        loNOT,
    }
    
    /// <summary>
    /// TypeLibType FCanCreate | FHidden differs from the FCanCreate used by the other coclasses
    /// here. The attribute values come from the type library and must be kept as they are.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("89CCA981-208B-11D2-A4E4-008048EE323D")]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate | System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public class MLibProxyClass : IMLibProxy, MLibProxy {
        /// <summary>
        /// Takes the text as a BSTR and returns a VARIANT marshalled as object, so the caller gets
        /// a boxed value whose runtime type must be checked before it is used.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)]
        public virtual extern object ValueOf([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string text);
        
        /// <summary>
        /// Min returns the smaller of the two integers as a VARIANT marshalled as object, the same
        /// way Max, declared just below, returns the larger.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(2)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)]
        public virtual extern object Min([System.Runtime.InteropServices.In()] int a, [System.Runtime.InteropServices.In()] int b);
        
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(3)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)]
        public virtual extern object Max([System.Runtime.InteropServices.In()] int a, [System.Runtime.InteropServices.In()] int b);
        
        /// <summary>
        /// COM members cannot be overloaded, so the double forms need their own names and DispIds,
        /// 4 and 5, alongside the int forms at 2 and 3.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(4)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)]
        public virtual extern object MinFloat([System.Runtime.InteropServices.In()] double a, [System.Runtime.InteropServices.In()] double b);
        
        /// <summary>
        /// MaxFloat returns the larger of the two doubles as a VARIANT marshalled as object, like
        /// MinFloat above; callers unbox or convert the result as with ValueOf.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(5)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)]
        public virtual extern object MaxFloat([System.Runtime.InteropServices.In()] double a, [System.Runtime.InteropServices.In()] double b);
        
        /// <summary>
        /// The argument is a VARIANT passed in and out by reference: the component reads the
        /// caller's variable and writes its result back into it, e.g. object v = 2.5;
        /// proxy.Round(ref v); then read v.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(6)]
        public virtual extern void Round([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Out()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object a);
        
        /// <summary>
        /// Uses the same in/out VARIANT pattern as Round, so a variable must be passed with ref
        /// rather than a literal, and the result is read from that variable.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(7)]
        public virtual extern void Trunc([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.Out()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object a);
    }
    
    /// <summary>
    /// A creatable coclass like LinesClass: new ObjectsClass() creates the COM object using this
    /// Guid as the CLSID.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("C0EA3CB4-DC77-4ED4-93F0-92AE2CCF8243")]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    public class ObjectsClass : IObjects, Objects {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(503)]
        public virtual extern bool Delete([System.Runtime.InteropServices.In()] int index);
        
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(504)]
        public virtual extern void Clear();
        
        /// <summary>
        /// Uses DispId 301 rather than 0, so unlike the other collections here it is not the
        /// default member, and late-bound callers must name it explicitly.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(301)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern ObjItem get_Item([System.Runtime.InteropServices.In()] int index);
        
        /// <summary>
        /// AddObject returns nothing and takes no arguments, while SaveObjects at 303 reports a
        /// bool and CollectObjectList at 304 returns void.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(302)]
        public virtual extern void AddObject();
        
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(303)]
        public virtual extern bool SaveObjects();
        
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(304)]
        public virtual extern void CollectObjectList();
    }
    
    /// <summary>
    /// A creatable coclass whose entries are OrderField objects, built from a field name and a
    /// SortOrderType through New.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("9E583CAC-8FB5-4828-BA30-AD26345472B6")]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    public class OrderClauseClass : IOrderClause, OrderClause {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(503)]
        public virtual extern bool Delete([System.Runtime.InteropServices.In()] int index);
        
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(504)]
        public virtual extern void Clear();
        
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(0)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern OrderField get_Item([System.Runtime.InteropServices.In()] int index);
        
        /// <summary>
        /// Creates an OrderField from a BSTR field name and a SortOrderType. It sits at DispId 2
        /// and not at the creator DispId 1 that the other collections use.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(2)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern OrderField New([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string fieldName, [System.Runtime.InteropServices.In()] SortOrderType OrderType);
    }
    
    /// <summary>
    /// A creatable single period, not a collection. Post and Delete sit at DispIds 5 and 6 here.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("5E3F272A-389B-43E8-9E85-38945F89B24A")]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    public class PeriodClass : IPeriod, Period {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(5)]
        public virtual extern bool Post();
        
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(6)]
        public virtual extern bool Delete();
        
        /// <summary>
        /// CreateTables and CreateTriggers return bool results, while CreateCustomTables and
        /// UpdateCustomTables at 301 and 302 return void, so those two can report failure only
        /// through exceptions.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(7)]
        public virtual extern bool CreateTables();
        
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(8)]
        public virtual extern bool CreateTriggers();
        
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(301)]
        public virtual extern void CreateCustomTables();
        
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(302)]
        public virtual extern void UpdateCustomTables();
    }
    
    /// <summary>
    /// A creatable collection of Period objects with the same member layout and DispIds as IUsers
    /// and IWareHouses.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("6C321BCA-6C16-4B2E-B88A-0D917EB91F29")]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    public class PeriodsClass : IPeriods, Periods {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(503)]
        public virtual extern bool Delete([System.Runtime.InteropServices.In()] int index);
        
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(504)]
        public virtual extern void Clear();
        
        /// <summary>
        /// As DISPID_VALUE, this is the default member, and the returned pointer is wrapped as a
        /// Period.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(0)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern Period get_Item([System.Runtime.InteropServices.In()] int index);
        
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern Period NewPeriod();
        
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(2)]
        public virtual extern void Refresh();
    }
    
    /// <summary>
    /// Has the same shape as IWorkOrdLists, a void Add and a void Delete by index, but at DispIds 3
    /// and 4. Failure surfaces only as an exception.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("25C0BCA8-F96F-460A-B444-976061370BC0")]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    public class PrdDispLinesClass : IPrdDispLines, PrdDispLines {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(3)]
        public virtual extern void Add();
        
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(4)]
        public virtual extern void Delete([System.Runtime.InteropServices.In()] int index);
    }
    
    /// <summary>
    /// Has the same member layout and DispIds as PrdDispLinesClass but is a separate coclass with
    /// its own CLSID and interfaces.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("BFBC9BD6-CA8C-4185-BD7D-5EB19F41C4CD")]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    public class PrdItmClsLinesClass : IPrdItmClsLines, PrdItmClsLines {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(3)]
        public virtual extern void Add();
        
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(4)]
        public virtual extern void Delete([System.Runtime.InteropServices.In()] int index);
    }
}
