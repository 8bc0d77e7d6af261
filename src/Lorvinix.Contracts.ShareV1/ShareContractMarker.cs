/*
 * Declares an empty public class, with no members, in this namespace.
 */
namespace Lorvinix.Contracts.ShareV1
{
    public class ShareContractMarker
    {
    }
}
