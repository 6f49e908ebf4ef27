using System;
using System.Net;
using System.Net.Sockets;

namespace TComm.Sock
{
    public class IPFunctions
    {
        #region Fields

        private IPVersion _IPVersion;

        #endregion
        /// <summary>
        /// Holds the local host name, its DNS entry and that entry's address list, as filled in by
        /// GetHostdata.
        /// </summary>
        public class CurentHostData
        {
            public string strHostName;
            public IPAddress[] aryLocalAddr;
            public IPHostEntry ipEntry;
            public CurentHostData()
            {
                strHostName = "";
            }
        }

       
        /// <summary>
        /// Pairs a remote address integer with its port; -1 in both fields means no IP endpoint was
        /// available.
        /// </summary>
        public class AddressPort
        {
            public int Address;
            public int Prt;
            public AddressPort()
            {
                Address = -1;
                Prt = -1;
            }
            public AddressPort(IPEndPoint ipep)
            {
                Address = -1;
                Prt = -1;
                Prt = ipep.Port;
                Address = BitConverter.ToInt32(ipep.Address.GetAddressBytes(), 0);
            }
        }
        /// <summary>
        /// our functions should work with both
        /// </summary>
        public IPFunctions()
        {
            // None of the static helpers read this instance setting; only code that holds an
            // IPFunctions object sees it.
            IPVersion = IPVersion.Version4;
        }
        /// <summary>
        /// does not handle IPv6 yet
        /// will return -1 on failed parse
        /// </summary>
        /// <param name="ipaddress"></param>
        /// <returns></returns>
        public static int GetIntAddress(string ipaddress)
        {
            // A parsed IPv6 string yields 16 bytes and ToInt32 keeps only the first four, so only
            // IPv4 input gives the whole address.
            if (IPAddress.TryParse(ipaddress, out IPAddress result))
                return BitConverter.ToInt32(result.GetAddressBytes(), 0);
            return -1;
        }
        public static int GetIntAddress(IPEndPoint ipep)
        {
            byte[] bytes = ipep.Address.GetAddressBytes();
            // Unlike the string overload, this one rejects IPv6 endpoints (16 bytes) with -1.
            if (bytes.Length == 4)
                return BitConverter.ToInt32(bytes, 0);
            return -1;

        }

        public IPVersion IPVersion {
            get => _IPVersion;
            set { _IPVersion = value; }
        }

        public static int GetRemoteIntAddress(Socket soc)
        {
            // Endpoints that are not IPEndPoint take the -1 path; IP endpoints still go through
            // the four-byte check in GetIntAddress.
            if (soc.RemoteEndPoint is IPEndPoint ipep)
            
                return GetIntAddress(ipep);
            
            return -1;   
        }

        public static AddressFamily GetaddressFamily(IPVersion IPVersion = IPVersion.Version4)
        {
            // Only Version6 selects InterNetworkV6; every other IPVersion value falls back to
            // InterNetwork.
            if (IPVersion == IPVersion.Version6)
                return AddressFamily.InterNetworkV6;
            else
                return AddressFamily.InterNetwork;
        }
        /// <summary>
        /// pretty handy as tring with address and port
        /// </summary>
        /// <param name="soc"></param>
        /// <returns></returns>
        public static string GetRemoteEndpointString(Socket soc)
        {

            // Any exception from reading the endpoint, for example on a disposed socket, is turned
            // into an empty string.
            try
            {
                if (soc.RemoteEndPoint is IPEndPoint ipep)

                    return ipep.Address.ToString() + " port " + ipep.Port;

                else
                    return "";
            }
            catch
            {
                return "";
            }
        }

        public static string GetLocaEndpointString(Socket soc)
        {

            try
            {
                if (soc.LocalEndPoint is IPEndPoint ipep)

                    return ipep.Address.ToString() + " port " + ipep.Port;

                else
                    return "";
            }
            catch
            {
                return "";
            }
        }

        /// <summary>
        /// Unlike GetRemoteEndpointString this leaves the port out, which is why SocDictionary can
        /// use it as a key by address alone.
        /// </summary>
        public static string GetIPAddress(Socket soc)
        {
            try
            {
                if (soc.RemoteEndPoint is IPEndPoint ipep)

                    return ipep.Address.ToString();
            }
            catch { }
            return "";
        }

        public static AddressPort GetRemoteAddressPort(Socket soc)
        {

            if (soc.RemoteEndPoint is IPEndPoint ipep)
            
                return new AddressPort(ipep);
            
            return new AddressPort();
        }

        public static int GetRemoteIpInteger(Socket soc)
        {
            // There is no length check here, so an IPv6 endpoint is cut to its first four bytes
            // rather than rejected.
            if (soc.RemoteEndPoint is IPEndPoint ipep)
                return BitConverter.ToInt32(ipep.Address.GetAddressBytes(), 0);
            return -1;
        }

        public static int GetRempoteIPV4Int(Socket soc)
        {
            try
            {
                
                byte[] bytes = ((IPEndPoint)soc.RemoteEndPoint).Address.GetAddressBytes();
                if (BitConverter.IsLittleEndian)
                    Array.Reverse(bytes);
                    
                return unchecked((int)BitConverter.ToUInt32(bytes, 0));
            }
            catch
            {
                
            }
            return 0;
        }
        

        public static int GetRempoteIPV4Int(string ip_address)
        {
            try
            {

                // IPAddress.Parse throws on a malformed string, and the catch below turns that
                // into 0.
                byte[] bytes = IPAddress.Parse(ip_address).GetAddressBytes();               
                if (BitConverter.IsLittleEndian)
                    Array.Reverse(bytes);
                
                return unchecked((int)BitConverter.ToUInt32(bytes, 0));
            }
            catch
            {
                
            }
            return 0;
        }

        public static IPAddress GetIP(Socket soc)
        {


            try
            {

                // The cast throws when the remote endpoint is not an IPEndPoint; the catch maps
                // that to a null result.
                return ((IPEndPoint)soc.RemoteEndPoint).Address;

            }
            catch
            {

            }
            return null;
        }

        public static IPAddress FetchServerIP(string ipadd)
        {
            
            // Nothing is caught here, so a malformed address string makes IPAddress.Parse throw to
            // the caller.
            return IPAddress.Parse(ipadd);
        }

        public static CurentHostData GetHostdata()
        {
            try
            {
                CurentHostData rslt = new CurentHostData();
                // The host name lookup and the DNS entry lookup can both throw, and any failure in
                // this sequence makes the whole result null.
                rslt.strHostName = Dns.GetHostName();
                rslt.ipEntry = Dns.GetHostEntry(rslt.strHostName);
                rslt.aryLocalAddr = rslt.ipEntry.AddressList;
                return rslt;
            }
            catch(Exception ex)
            {
                return null;
            }
        }


    }





}
