// Default interfaces of the classes in this folder, and ICollection and ICollectionItem, the
// member-less bases of the collection and item interfaces. Each member repeats, in the class's
// order, the DispId, MarshalAs, In/Out and default values of the class member that implements it.
// The interface Guids here were made for these sources, because the type library's Guids are not
// in them; they are not the type library's own.
namespace UnityObjects {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Collection interfaces derive from this empty interface. COM import does not fold base
    /// members into a derived vtable, so each collection redeclares Delete, Clear and its other
    /// members itself.
    /// </summary>
    [ComImport]
    [Guid("1CCD2E1E-75BF-4D4C-8822-01C65AAC6F9E")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICollection { }

    /// <summary>
    /// Every interface deriving from this one declares a parameterless bool Post. The collections,
    /// by contrast, remove items by an int index.
    /// </summary>
    [ComImport]
    [Guid("87DD8A0E-4B7E-4474-A2A5-8BCCF7594C66")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICollectionItem { }

    /// <summary>
    /// The slot order is the declaration order, not ascending DispId: 503, 504 and 0 come first,
    /// then 1 to 4, then 301 to 303. Sorting these by DispId would move get_Item and the line
    /// methods into other slots.
    /// </summary>
    [ComImport]
    [Guid("ACAEF1F6-68FA-4508-AEE4-6957DBFAC4E7")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ILines : ICollection {
        [DispId(503)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Delete([In] int index);
        [DispId(504)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Clear();
        /// <summary>
        /// Because get_Item is declared as a plain method, C# offers no indexer here. Callers write
        /// lines.get_Item(i) and receive that line's DataFields.
        /// </summary>
        [DispId(0)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        DataFields get_Item([In] int index);
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool DeleteLine([In] int index);
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool AppendLine();
        /// <summary>
        /// A call through an ILines variable takes its missing arguments from these defaults, while
        /// a call through LinesClass takes them from the class. For example, l.AddSeriLots(code,
        /// 2.0) on an ILines sends "" and -1, so both sets must stay equal.
        /// </summary>
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool AddSeriLots([In, MarshalAs(UnmanagedType.BStr)] string slCode, [In] double amount, [In, MarshalAs(UnmanagedType.BStr)] string locCode = "", [In] short lOMtd = -1);
        /// <summary>
        /// price is out only, so the caller's variable need not be set beforehand. The int result
        /// and the double both come back from one call.
        /// </summary>
        [DispId(4)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int GetStockLinePrice([In] short prcTyp, out double price);
        [DispId(301)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool AddLine([In] int index);
        [DispId(302)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void RefreshContent();
        /// <summary>
        /// Indx sits third, ahead of the optional pair. A positional call that wants a location
        /// must therefore also give the index, as in AppendSeriLots(code, 2.0, 0, loc).
        /// </summary>
        [DispId(303)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool AppendSeriLots([In, MarshalAs(UnmanagedType.BStr)] string slCode, [In] double amount, [In] int Indx, [In, MarshalAs(UnmanagedType.BStr)] string locCode = "", [In] short lOMtd = -1);
    }

    /// <summary>
    /// Unlike the collections, this interface has no base. All of its results are VARIANTs, either
    /// returned or written back as object.
    /// </summary>
    [ComImport]
    [Guid("82CE3FE3-4A5D-4DB2-B55E-A640DD8A6C78")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IMLibProxy {
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object ValueOf([In, MarshalAs(UnmanagedType.BStr)] string text);
        /// <summary>
        /// Program prints lib.Min(3, 7) by string concatenation, which calls ToString on whatever
        /// boxed value comes back. Arithmetic on the result would first need a conversion such as
        /// Convert.ToInt32.
        /// </summary>
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object Min([In] int a, [In] int b);
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object Max([In] int a, [In] int b);
        /// <summary>
        /// The Float pair takes doubles where Min and Max take ints. An int argument converts to
        /// double implicitly, so MinFloat(3, 7) also compiles.
        /// </summary>
        [DispId(4)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object MinFloat([In] double a, [In] double b);
        [DispId(5)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object MaxFloat([In] double a, [In] double b);
        /// <summary>
        /// A double stored in the object is sent as a VT_R8 VARIANT, and whatever the server writes
        /// back replaces it. Trunc below works the same way.
        /// </summary>
        [DispId(6)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Round([In, Out, MarshalAs(UnmanagedType.Struct)] ref object a);
        [DispId(7)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Trunc([In, Out, MarshalAs(UnmanagedType.Struct)] ref object a);
    }

    /// <summary>
    /// AddObject returns nothing, so in this collection only SaveObjects reports a result.
    /// IRole.CollectObjects hands back an Objects built on this interface.
    /// </summary>
    [ComImport]
    [Guid("395DACB3-722F-4464-BDED-A61C25F2FBC1")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IObjects : ICollection {
        [DispId(503)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Delete([In] int index);
        [DispId(504)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Clear();
        [DispId(301)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        ObjItem get_Item([In] int index);
        [DispId(302)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void AddObject();
        [DispId(303)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool SaveObjects();
        [DispId(304)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void CollectObjectList();
    }

    [ComImport]
    [Guid("DC689897-14A3-4601-87E9-D6CE00F03172")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IOrderClause : ICollection {
        [DispId(503)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Delete([In] int index);
        [DispId(504)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Clear();
        [DispId(0)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        OrderField get_Item([In] int index);
        /// <summary>
        /// DispId 2 here and DispId 1 for ISelectClause.New never clash, since each number is
        /// looked up only on its own interface.
        /// </summary>
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        OrderField New([In, MarshalAs(UnmanagedType.BStr)] string fieldName, [In] SortOrderType OrderType);
    }

    /// <summary>
    /// Post and Delete take no arguments and act on this one period. IPeriods.Delete, by contrast,
    /// removes an entry by its int index.
    /// </summary>
    [ComImport]
    [Guid("9208CD78-AF7C-4CA9-977F-BFDF822A85A5")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IPeriod : ICollectionItem {
        [DispId(5)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Post();
        [DispId(6)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Delete();
        [DispId(7)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool CreateTables();
        [DispId(8)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool CreateTriggers();
        [DispId(301)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void CreateCustomTables();
        [DispId(302)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void UpdateCustomTables();
    }

    [ComImport]
    [Guid("3C211633-268D-4330-892B-C036A4E4BE6E")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IPeriods : ICollection {
        [DispId(503)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Delete([In] int index);
        [DispId(504)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Clear();
        /// <summary>
        /// get_Item and NewPeriod return the coclass type Period, which derives from IPeriod, so
        /// every IPeriod member can be called on the result without a cast.
        /// </summary>
        [DispId(0)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Period get_Item([In] int index);
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Period NewPeriod();
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Refresh();
    }

    /// <summary>
    /// IPrdDispLines, IPrdItmClsLines, IRealizedSlips and IRefLists share one shape: no base
    /// interface, a parameterless void Add at 3 and a void Delete by index at 4. Neither call
    /// reports a result.
    /// </summary>
    [ComImport]
    [Guid("D673A8DA-5861-4D02-8EE4-A75639CD4B75")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IPrdDispLines {
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Add();
        [DispId(4)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Delete([In] int index);
    }

    [ComImport]
    [Guid("0360A99C-D931-47A3-ABE2-F7250FD00A5E")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IPrdItmClsLines {
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Add();
        [DispId(4)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Delete([In] int index);
    }

    [ComImport]
    [Guid("F81694B2-6C0D-4E53-899B-33F357F7DF83")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IQuery {
        /// <summary>
        /// Members appear in the order 10, 6, 7, 8, 1, 9, 11, 12, 13. Early-bound calls use that
        /// order, and late-bound ones use the numbers.
        /// </summary>
        [DispId(10)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        QueryField FieldByName([In, MarshalAs(UnmanagedType.BStr)] string fieldName);
        /// <summary>
        /// Execute and OpenDirect both return a bool while Close returns nothing, so a failure can
        /// only be seen from the first two.
        /// </summary>
        [DispId(6)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Execute();
        [DispId(7)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool OpenDirect();
        [DispId(8)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Close();
        /// <summary>
        /// First, Next, Previous and Last each return a bool. No member here reports the cursor's
        /// position in any other way.
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool First();
        [DispId(9)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Next();
        [DispId(11)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Previous();
        [DispId(12)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Last();
        /// <summary>
        /// A DateTime is marshalled by default as an OLE Automation DATE, a double counting days,
        /// so the time of day travels in the fraction. The result comes back as a BSTR.
        /// </summary>
        [DispId(13)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetDateString([In] DateTime ADate);
    }

    [ComImport]
    [Guid("4237166E-8AAD-4B66-ACE1-BD7BDF3E7DF1")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IQueryField {
        [DispId(6)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void InternalLoad([In] int FieldInfo);
    }

    [ComImport]
    [Guid("3370C996-1EA5-4981-BF86-0554E7CCF905")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IQueryFields : ICollection {
        /// <summary>
        /// This collection has no New member, unlike IOrderClause and ISelectClause, so its
        /// QueryField items are only read through get_Item or removed.
        /// </summary>
        [DispId(503)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Delete([In] int index);
        [DispId(504)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Clear();
        [DispId(0)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        QueryField get_Item([In] int index);
    }

    [ComImport]
    [Guid("E8945A7D-653C-448C-9971-4CB6F5E73B11")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IRealizedSlips {
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Add();
        [DispId(4)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Delete([In] int index);
    }

    [ComImport]
    [Guid("89410853-0B5F-4198-B75D-00710403304F")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IRefLists {
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Add();
        [DispId(4)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Delete([In] int index);
    }

    [ComImport]
    [Guid("4CF4F889-3885-4206-9C66-7B5E4367BBA7")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IRelations : ICollection {
        [DispId(503)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Delete([In] int index);
        [DispId(504)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Clear();
        [DispId(0)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Relation get_Item([In] int index);
        /// <summary>
        /// InternalLoad takes no arguments here, while the versions on IQueryField and ITable take
        /// an int, so a call written for one cannot be reused on another.
        /// </summary>
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void InternalLoad();
    }

    /// <summary>
    /// This interface has the same Add and Delete shape, but at DispIds 1 and 2 instead of 3 and 4,
    /// so late-bound callers reach it by different numbers.
    /// </summary>
    [ComImport]
    [Guid("DFF3C613-128A-4FDB-B1D5-FB700A4E42F8")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IRightTreeLists {
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Add();
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Delete([In] int index);
    }

    [ComImport]
    [Guid("F27E8902-E9E3-4ED6-A8C6-C1421114D28C")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IRights {
        /// <summary>
        /// ARightType and AOwner are shorts in both loaders. An int variable must be cast, for
        /// example (short)owner, while int literals in range convert implicitly.
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool GetRightsByName([In, MarshalAs(UnmanagedType.BStr)] string AName, [In] short ARightType, [In] short AOwner);
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool GetRightsByNumber([In] short ANumber, [In] short ARightType, [In] short AOwner);
        /// <summary>
        /// Get and Set are two methods with DispIds 8 and 9, not one indexed property sharing a
        /// DispId like IUser's Roles pair. Set returns nothing, and Update returns a bool.
        /// </summary>
        [DispId(8)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Get([In] int index);
        [DispId(9)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Set([In] int index, [In] bool Value);
        [DispId(10)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Update();
    }

    [ComImport]
    [Guid("AFAE837B-3A1D-4399-B740-B157019E5D86")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IRole : ICollectionItem {
        [DispId(304)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Post();
        [DispId(305)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Delete();
        /// <summary>
        /// CollectObjects returns an Objects, the coclass type over IObjects, so AddObject and
        /// SaveObjects can be called on the result directly.
        /// </summary>
        [DispId(306)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Objects CollectObjects();
    }

    [ComImport]
    [Guid("5D271071-425E-4514-A6A0-5000CA97969F")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IRoles : ICollection {
        [DispId(503)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Delete([In] int index);
        [DispId(504)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Clear();
        /// <summary>
        /// As in IObjects, get_Item is at 301 rather than 0, with NewRole and Refresh following at
        /// 302 and 303.
        /// </summary>
        [DispId(301)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Role get_Item([In] int index);
        [DispId(302)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Role NewRole();
        [DispId(303)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Refresh();
    }

    [ComImport]
    [Guid("B285A69A-3E12-431E-A963-5D1AC48CADEE")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ISelectClause : ICollection {
        [DispId(503)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Delete([In] int index);
        [DispId(504)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Clear();
        [DispId(0)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        SelectField get_Item([In] int index);
        /// <summary>
        /// New takes a field name and an alias, both as BSTR, and returns a SelectField.
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        SelectField New([In, MarshalAs(UnmanagedType.BStr)] string fieldName, [In, MarshalAs(UnmanagedType.BStr)] string FieldAlias);
    }

    [ComImport]
    [Guid("CC5EFA89-0DDA-4A6D-94B1-8C652E466FD0")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IStLnInfoList {
        /// <summary>
        /// TypeLibFunc(0x40) is TypeLibFuncFlags.FHidden, which hides Add from type-library
        /// browsers but does not stop C# from calling it. ISuppInfoList repeats the same member.
        /// </summary>
        [DispId(203)]
        [TypeLibFunc(0x40)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Add();
    }

    [ComImport]
    [Guid("AE9B774F-099C-42B0-9C73-6785EA255C81")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ISuppInfoList {
        [DispId(203)]
        [TypeLibFunc(0x40)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Add();
    }

    [ComImport]
    [Guid("35CAAE35-53AB-4CF7-B071-AE393326B329")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ITable {
        /// <summary>
        /// FirmNr and PeriodNr are shorts. Program's literals 1 and 1 convert implicitly, but an
        /// int variable needs a cast, and values over 32767 cannot be passed.
        /// </summary>
        [DispId(6)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetTableName([In] short FirmNr, [In] short PeriodNr);
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void InternalLoad([In] int index, [In] TableType TblType);
    }

    [ComImport]
    [Guid("D88864EF-2DED-4E68-ACA9-E8C1F30F84BF")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ITables : ICollection {
        [DispId(503)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Delete([In] int index);
        [DispId(504)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Clear();
        /// <summary>
        /// get_Item returns the coclass type Table, the same type Program creates with new Table().
        /// </summary>
        [DispId(0)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Table get_Item([In] int index);
    }

    [ComImport]
    [Guid("76A7BAC9-3534-402C-A515-7BB4F8EA6084")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ITerminal : ICollectionItem {
        /// <summary>
        /// Post and Delete sit at DispIds 12 and 13 on this item. The numbers differ per item
        /// interface, so they cannot be copied from IPeriod's 5 and 6.
        /// </summary>
        [DispId(12)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Post();
        [DispId(13)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Delete();
    }

    [ComImport]
    [Guid("122BEF95-2639-4F5F-9029-1FD02963F274")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ITerminals : ICollection {
        [DispId(503)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Delete([In] int index);
        [DispId(504)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Clear();
        /// <summary>
        /// Here get_Item is at DispId 1, not 0, so it is not the default member. NewTerminal and
        /// Refresh follow at 2 and 3.
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Terminal get_Item([In] int index);
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Terminal NewTerminal();
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Refresh();
    }

    [ComImport]
    [Guid("D0357706-9CF4-4E24-B053-423DC2204757")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ITradeGroup : ICollectionItem {
        /// <summary>
        /// Unlike the other item interfaces, ITradeGroup declares no Delete of its own, so a trade
        /// group is removed through ITradeGroups.
        /// </summary>
        [DispId(5)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Post();
    }

    [ComImport]
    [Guid("11A800E2-E644-47BE-9E3C-05415EAE8EF6")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ITradeGroups : ICollection {
        [DispId(503)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Delete([In] int index);
        [DispId(504)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Clear();
        [DispId(0)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        TradeGroup get_Item([In] int index);
        /// <summary>
        /// Delete_ and Clear_ repeat the parameter lists of Delete and Clear. C# rejects two
        /// members that differ only in return type or not at all, so the trailing underscore keeps
        /// the names distinct, while DispIds 1 and 2 keep them separate COM members.
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Delete_([In] int index);
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Clear_();
        /// <summary>
        /// New returns a TradeGroup, whose only declared member is Post at DispId 5.
        /// </summary>
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        TradeGroup New();
    }
}
