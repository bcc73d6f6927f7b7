/*
 * Declares sort modes, each with a Description name, and attaches SortConverter as the enum's type
 * converter.
 */
using System.ComponentModel;
namespace DataStructuresCS
{
    [TypeConverter(typeof(SortConverter))]
    public enum En_SortType
    {
        [Description("None")] NONE = 0,
        [Description("ByJalmeno")]BY_JALMENO = 1,
        [Description("ByAZ")]BY_AZ = 2
    }
}
