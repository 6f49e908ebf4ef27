/*
 * Wraps a blocking socket for a BaseSock and gathers read chunks into one growing Received buffer
 * whose ByteAppender type the caller picks. Reads and sends signal trouble by clearing TryReceive
 * and logging through the parent; a read of zero bytes also clears the flag but logs nothing.
 */
using CR.Bytes;
using System;
using System.Net.Sockets;
using TComm.SycroSocket;

namespace TComm.Sock
{
    /// <summary>
    /// The socket of a BaseSock with the bytes read so far (Received). A read of nothing (the
    /// peer closed) or a failed read clears TryReceive, which ends BaseSock's receive loop.
    /// </summary>
    public class SockBuff
    {
        private readonly BaseSock _parent;
        private Socket _soc;

        public bool TryReceive;
        public ByteAppender Received;

        public SockBuff(BaseSock parent)
        {
            _parent = parent;
        }

        public void SetSock(Socket soc)
        {
            _soc = soc;
        }

        public void SetSock(SockBuff sb)
        {
            _soc = sb._soc;
            // Both SockBuffs then share one Received object, so appends through either are seen by
            // both.
            Received = sb.Received;
        }

        public bool IsConnected => _soc != null && _soc.Connected;

        public void Listen(int backlog)
        {
            _soc.Listen(backlog);
        }

        public SockBuff Accept(BaseSock parent)
        {
            SockBuff sb = parent.GetNewSocket();
            // Blocks until a client connects; the new SockBuff comes from the parent so a derived
            // BaseSock can supply its own type.
            sb.SetSock(_soc.Accept());
            return sb;
        }

        public void Receive<t>(int len) where t : ByteAppender, new()
        {
            // A len of zero or less reads up to 8192 bytes.
            byte[] buf = new byte[len > 0 ? len : 8192];
            try
            {
                Add<t>(buf, _soc.Receive(buf));
            }
            catch (Exception ex)
            {
                Fail("Receive", ex);
            }
        }

        public void ReceiveAsync<t>(int len) where t : ByteAppender, new()
        {
            byte[] buf = new byte[len > 0 ? len : 8192];
            try
            {
                IAsyncResult ar = _soc.BeginReceive(buf, 0, buf.Length, SocketFlags.None, null, null);
                // EndReceive is called right away and waits for the read, so this call blocks just
                // like Receive.
                Add<t>(buf, _soc.EndReceive(ar));
            }
            catch (Exception ex)
            {
                Fail("ReceiveAsync", ex);
            }
        }

        private void Add<t>(byte[] buf, int n) where t : ByteAppender, new()
        {
            if (n <= 0)
            {
                TryReceive = false;
                return;
            }
            if (Received == null)
                Received = new t();
            byte[] got = new byte[n];
            // Copies just the n bytes read, e.g. 3 bytes read into an 8192-byte buffer appends 3.
            Array.Copy(buf, got, n);
            Received.Append(got);
        }

        private void Fail(string what, Exception ex)
        {
            TryReceive = false;
            _parent.LogException(" " + what + " ", ex);
        }

        public void ClearBuff()
        {
            Received = null;
        }

        public void Send(ByteAppender ba)
        {
            try
            {
                _soc.Send(ba.Buff, 0, ba.Length, SocketFlags.None);
            }
            catch (Exception ex)
            {
                Fail("Send", ex);
                // Besides clearing TryReceive, a failed send asks the parent to log the last send.
                _parent.LoglastSend();
            }
        }

        public void Shutdown(SocketShutdown how)
        {
            try
            {
                // Errors are ignored and a null socket skipped, so this can run on a socket that
                // is already gone.
                _soc?.Shutdown(how);
            }
            catch (Exception)
            {
                // not connected
            }
        }

        public void Close()
        {
            _soc?.Close();
        }
    }
}
