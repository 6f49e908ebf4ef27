/*
 * Chooses an address family; Version6 makes the server listen on the IPv6 any-address.
 */
namespace TComm.Sock
{
    public enum IPVersion
    {
        Version4,
        Version6
    }
}
