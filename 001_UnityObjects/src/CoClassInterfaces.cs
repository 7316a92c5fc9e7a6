// Coclass interfaces, as type-library import makes them: each takes the Guid of its default
// interface, names its class through CoClass (so `new Table()` creates a TableClass) and adds no
// members. The Guids of IUser, IUserOptions, IUsers, IWareHouse, IWareHouses and IWorkOrdLists
// come from IUserToIWorkOrdListsAndLinesToPrdItmClsLines.cs; the others are those made for
// DefaultInterfaces.cs, because the type library's Guids are not in these sources.
namespace UnityObjects {
    using System.Runtime.InteropServices;

    /// <summary>
    /// Writing `new Lines()` makes the compiler create a LinesClass and convert it to Lines. This
    /// Guid equals ILines's, so the interface the runtime requests for Lines is one the object
    /// already exposes.
    /// </summary>
    [ComImport]
    [Guid("ACAEF1F6-68FA-4508-AEE4-6957DBFAC4E7")]
    [CoClass(typeof(LinesClass))]
    public interface Lines : ILines { }

    /// <summary>
    /// Program relies on this pairing. `new MLibProxy()` starts the registered MLibProxyClass, and
    /// the Min and Max calls that follow are the IMLibProxy members, which hand back boxed VARIANTs
    /// rather than ints.
    /// </summary>
    [ComImport]
    [Guid("82CE3FE3-4A5D-4DB2-B55E-A640DD8A6C78")]
    [CoClass(typeof(MLibProxyClass))]
    public interface MLibProxy : IMLibProxy { }

    /// <summary>
    /// IRole's CollectObjects returns this type, so an Objects reached through a role and one made
    /// with `new Objects()` expose the same IObjects members.
    /// </summary>
    [ComImport]
    [Guid("395DACB3-722F-4464-BDED-A61C25F2FBC1")]
    [CoClass(typeof(ObjectsClass))]
    public interface Objects : IObjects { }

    /// <summary>
    /// OrderClause and SelectClause follow one shape: each wraps a collection interface whose New
    /// member builds its field objects.
    /// </summary>
    [ComImport]
    [Guid("DC689897-14A3-4601-87E9-D6CE00F03172")]
    [CoClass(typeof(OrderClauseClass))]
    public interface OrderClause : IOrderClause { }

    [ComImport]
    [Guid("9208CD78-AF7C-4CA9-977F-BFDF822A85A5")]
    [CoClass(typeof(PeriodClass))]
    public interface Period : IPeriod { }

    /// <summary>
    /// Periods hands out Period objects through IPeriods, so both ends of this collection and item
    /// pair have coclass interfaces.
    /// </summary>
    [ComImport]
    [Guid("3C211633-268D-4330-892B-C036A4E4BE6E")]
    [CoClass(typeof(PeriodsClass))]
    public interface Periods : IPeriods { }

    [ComImport]
    [Guid("D673A8DA-5861-4D02-8EE4-A75639CD4B75")]
    [CoClass(typeof(PrdDispLinesClass))]
    public interface PrdDispLines : IPrdDispLines { }

    [ComImport]
    [Guid("0360A99C-D931-47A3-ABE2-F7250FD00A5E")]
    [CoClass(typeof(PrdItmClsLinesClass))]
    public interface PrdItmClsLines : IPrdItmClsLines { }

    /// <summary>
    /// Query has no collection base, unlike QueryFields. Its cursor members come only from IQuery,
    /// and the fields it hands back are QueryField values.
    /// </summary>
    [ComImport]
    [Guid("F81694B2-6C0D-4E53-899B-33F357F7DF83")]
    [CoClass(typeof(QueryClass))]
    public interface Query : IQuery { }

    [ComImport]
    [Guid("4237166E-8AAD-4B66-ACE1-BD7BDF3E7DF1")]
    [CoClass(typeof(QueryFieldClass))]
    public interface QueryField : IQueryField { }

    [ComImport]
    [Guid("3370C996-1EA5-4981-BF86-0554E7CCF905")]
    [CoClass(typeof(QueryFieldsClass))]
    public interface QueryFields : IQueryFields { }

    [ComImport]
    [Guid("E8945A7D-653C-448C-9971-4CB6F5E73B11")]
    [CoClass(typeof(RealizedSlipsClass))]
    public interface RealizedSlips : IRealizedSlips { }

    [ComImport]
    [Guid("89410853-0B5F-4198-B75D-00710403304F")]
    [CoClass(typeof(RefListsClass))]
    public interface RefLists : IRefLists { }

    [ComImport]
    [Guid("4CF4F889-3885-4206-9C66-7B5E4367BBA7")]
    [CoClass(typeof(RelationsClass))]
    public interface Relations : IRelations { }

    [ComImport]
    [Guid("DFF3C613-128A-4FDB-B1D5-FB700A4E42F8")]
    [CoClass(typeof(RightTreeListsClass))]
    public interface RightTreeLists : IRightTreeLists { }

    /// <summary>
    /// Rights has no ICollection base despite its plural name. Its members are loaders by name or
    /// by number, plus Get and Set by index and Update.
    /// </summary>
    [ComImport]
    [Guid("F27E8902-E9E3-4ED6-A8C6-C1421114D28C")]
    [CoClass(typeof(RightsClass))]
    public interface Rights : IRights { }

    [ComImport]
    [Guid("AFAE837B-3A1D-4399-B740-B157019E5D86")]
    [CoClass(typeof(RoleClass))]
    public interface Role : IRole { }

    [ComImport]
    [Guid("5D271071-425E-4514-A6A0-5000CA97969F")]
    [CoClass(typeof(RolesClass))]
    public interface Roles : IRoles { }

    [ComImport]
    [Guid("B285A69A-3E12-431E-A963-5D1AC48CADEE")]
    [CoClass(typeof(SelectClauseClass))]
    public interface SelectClause : ISelectClause { }

    [ComImport]
    [Guid("CC5EFA89-0DDA-4A6D-94B1-8C652E466FD0")]
    [CoClass(typeof(StLnInfoListClass))]
    public interface StLnInfoList : IStLnInfoList { }

    [ComImport]
    [Guid("AE9B774F-099C-42B0-9C73-6785EA255C81")]
    [CoClass(typeof(SuppInfoListClass))]
    public interface SuppInfoList : ISuppInfoList { }

    /// <summary>
    /// Program's `new Table()` creates a TableClass through this attribute and calls GetTableName
    /// on it. The literal arguments 1 and 1 fit the short parameters, so no cast is needed.
    /// </summary>
    [ComImport]
    [Guid("35CAAE35-53AB-4CF7-B071-AE393326B329")]
    [CoClass(typeof(TableClass))]
    public interface Table : ITable { }

    [ComImport]
    [Guid("D88864EF-2DED-4E68-ACA9-E8C1F30F84BF")]
    [CoClass(typeof(TablesClass))]
    public interface Tables : ITables { }

    [ComImport]
    [Guid("76A7BAC9-3534-402C-A515-7BB4F8EA6084")]
    [CoClass(typeof(TerminalClass))]
    public interface Terminal : ITerminal { }

    [ComImport]
    [Guid("122BEF95-2639-4F5F-9029-1FD02963F274")]
    [CoClass(typeof(TerminalsClass))]
    public interface Terminals : ITerminals { }

    [ComImport]
    [Guid("D0357706-9CF4-4E24-B053-423DC2204757")]
    [CoClass(typeof(TradeGroupClass))]
    public interface TradeGroup : ITradeGroup { }

    [ComImport]
    [Guid("11A800E2-E644-47BE-9E3C-05415EAE8EF6")]
    [CoClass(typeof(TradeGroupsClass))]
    public interface TradeGroups : ITradeGroups { }

    /// <summary>
    /// If IUser's Guid is ever edited, this one has to change with it. The same holds for the five
    /// declarations that follow and their interfaces.
    /// </summary>
    [ComImport]
    [Guid("CDD576F5-EF42-4182-9474-4E9CD432D60E")]
    [CoClass(typeof(UserClass))]
    public interface User : IUser { }

    [ComImport]
    [Guid("5C5ABF50-FFDF-4EEC-A006-D15CB0AFAFE9")]
    [CoClass(typeof(UserOptionsClass))]
    public interface UserOptions : IUserOptions { }

    [ComImport]
    [Guid("B041414A-5D06-416D-AEF4-25C083A74F66")]
    [CoClass(typeof(UsersClass))]
    public interface Users : IUsers { }

    [ComImport]
    [Guid("A32AB9DF-8A65-4128-99BE-E9AE2F3EBB66")]
    [CoClass(typeof(WareHouseClass))]
    public interface WareHouse : IWareHouse { }

    [ComImport]
    [Guid("49BA2103-5177-4AEB-ADE3-62ADEE0B9117")]
    [CoClass(typeof(WareHousesClass))]
    public interface WareHouses : IWareHouses { }

    [ComImport]
    [Guid("E2A9B02C-F8AF-4368-8FBA-B9244DCFC359")]
    [CoClass(typeof(WorkOrdListsClass))]
    public interface WorkOrdLists : IWorkOrdLists { }
}
