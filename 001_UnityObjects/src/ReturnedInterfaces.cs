// Types returned by LinesClass.get_Item (DataFields), ObjectsClass.get_Item (ObjItem),
// OrderClauseClass.get_Item/New (OrderField), RelationsClass.get_Item (Relation) and
// SelectClauseClass.get_Item/New (SelectField). Their classes are not in these sources and nothing
// here calls a member of them, so they are declared without members. Their Guids were made for
// these sources, because the type library's Guids are not in them.
namespace UnityObjects {
    using System.Runtime.InteropServices;

    [ComImport]
    [Guid("38FC00BD-EDC6-4B4B-B3C3-7FD33290E1D0")]
    public interface DataFields { }

    [ComImport]
    [Guid("EB3DF38E-81E4-44DC-AB87-D79D41712ACF")]
    public interface ObjItem { }

    [ComImport]
    [Guid("90961E92-4C18-4FE5-8A6B-4A697D10A57B")]
    public interface OrderField { }

    [ComImport]
    [Guid("42F56622-C406-479B-A26D-AB41C755D203")]
    public interface Relation { }

    [ComImport]
    [Guid("6105E88F-B557-4A20-90E9-20DEF861981B")]
    public interface SelectField { }
}
