/*
 * An abstract socket settings base that adds an abstract IPAddress string and leaves its storage
 * to subclasses.
 */
using TComSettings.Common;
using TComSettings.Sock;

namespace TComm.Sock
{
    public abstract class SockSettingstBase : CommonSettingsBase, ISockSettings
    {
        public abstract string IPAddress { get; set; }

        protected SockSettingstBase()
        {
        }
    }
}
