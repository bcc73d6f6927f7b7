/*
 * Declares contact-detail kinds, each with a Description that is a format template holding one {0}
 * slot after a separator; None has an empty one.
 */
using System.ComponentModel;
namespace DataStructuresCS
{
    public enum En_ManagerDesc
    {
        [Description("")] None = 0,
       [Description("&nbsp; - {0} ")]  Manager,
       [Description(" &nbsp; - {0} ")] Phone,
       [Description(", {0} ")] Fax,
       [Description(", {0} ")] EMail,
       [Description(", {0} ")] URL,
       [Description(", {0} ")] SocialNetworks,
       [Description(", {0} ")] OnlineOrdering,
       [Description(", {0} ")] MobileApps
    }
}
