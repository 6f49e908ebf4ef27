using CR.Bytes;
using System.Net.Sockets;
using TComm.Sock;

namespace TComm.ANewHope
{
    /// <summary>
    /// Bytes together with the socket they came in on or go out on, so a reply can be sent back
    /// on the same connection.
    /// </summary>
    public class BawithSoc : ByteAppender
    {
        public Socket Soc;

        /// <summary>
        /// When true (the default) a client's SendBuff waits up to TimeoutMS for the peer to send
        /// something back before it returns.
        /// </summary>
        public bool awaitreply = true;

        public BawithSoc() : base()
        {
        }

        public BawithSoc(string str) : base(str)
        {
        }

        public BawithSoc(byte[] buff) : base(buff)
        {
        }

        /// <summary>
        /// Remote address of Soc, or "" when there is no socket.
        /// </summary>
        public virtual string GetRemoteIp()
        {
            if (Soc == null)
                return "";
            return IPFunctions.GetIPAddress(Soc);
        }
    }
}
