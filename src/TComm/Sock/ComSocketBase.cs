/*
 * Builds an asynchronous socket layer in which one read callback drives a read, handle, reply,
 * read cycle. BeginRead starts a receive into a SendInfo's buffer; OnRead hands the filled buffer
 * to onReadOK, starts sending the returned reply through AsyncSender and at once begins the next
 * read, into the reply's GetReplyInfo buffer or a fresh one. Every outcome goes through
 * UpdateStatus, which logs it and calls Connectionfail only when an exception was recorded.
 */
using CR.Bytes;
using CR.Logging;
using System;
using System.Net.Sockets;
using TComm.Common;
using TComSettings.Sock;

namespace TComm.Sock
{
    /// <summary>
    /// A socket, the bytes it reads or sends, and whether it is closed.
    /// </summary>
    public class BaseInfoSoc
    {
        public Socket soc;
        public ByteAppender ba;

        /// <summary>
        /// True until the socket is listening or connected.
        /// </summary>
        public bool isClosed = true;

        public string Debugstr = "";

        public BaseInfoSoc()
        {
        }

        public BaseInfoSoc(Socket soc, ByteAppender ba)
        {
            this.soc = soc;
            this.ba = ba;
        }

        public void SetDebugstr()
        {
            Debugstr = IPFunctions.GetLocaEndpointString(soc) + " / " + IPFunctions.GetRemoteEndpointString(soc);
        }

        public void Close()
        {
            isClosed = true;
            soc?.Close();
        }
    }

    /// <summary>
    /// Bytes to send on a socket, or the buffer a read goes into (ByteCount bytes from
    /// BufReadStartPoint).
    /// </summary>
    public class SendInfo : BaseInfoSoc
    {
        protected int _byteCount;
        protected AsyncCallback _asc;

        public SendInfo(Socket soc, ByteAppender ba) : base(soc, ba)
        {
        }

        public SendInfo(BaseInfoSoc ri, ByteAppender ba, AsyncCallback asc) : base(ri.soc, ba)
        {
            // Carries the open or closed state over, since the new object describes the same
            // socket.
            isClosed = ri.isClosed;
            _asc = asc;
        }

        public SendInfo(BaseInfoSoc ri, AsyncCallback asc) : this(ri, null, asc)
        {
        }

        /// <summary>
        /// amount actually read
        /// </summary>
        public virtual int ByteCount {
            get => _byteCount;
            set { _byteCount = value; }
        }

        /// <summary>
        /// Offset and size of the receive window; by default the whole buffer from its start, and
        /// derived classes can move or shrink the window.
        /// </summary>
        internal virtual int BufReadStartPoint => 0;

        internal virtual int BufReadSize => ba.Length;

        internal AsyncCallback Callback => _asc;

        /// <summary>
        /// Where the answer to these bytes is read into: by default a new buffer of ReceiveBuffLen.
        /// </summary>
        public virtual SendInfo GetReplyInfo(ComSocketBase parent)
        {
            // Keeps the same callback, so the next read on this connection completes where the
            // current one did.
            return new SendInfo(this, parent.NewReadBuff(), _asc);
        }
    }

    /// <summary>
    /// Asynchronous socket base: reads go to onReadOK, whose reply is sent, and reading goes on
    /// into the reply's GetReplyInfo buffer. Each step's status goes through UpdateStatus, and a
    /// failure also to Connectionfail.
    /// </summary>
    public abstract class ComSocketBase : LoggingClass
    {
        protected IServerSettings _settings;
        protected AsyncSender _sendData;

        protected ComSocketBase(IServerSettings settings)
        {
            _settings = settings;
            _sendData = new AsyncSender(this);
        }

        public abstract bool IsConnected { get; }

        public abstract bool Connectandstart();

        public abstract void CloseandStop(bool basync = false);

        public virtual void Connectionfail(ErrInfo info, BaseInfoSoc otherdata)
        {
        }

        public virtual SendInfo onReadOK(BaseInfoSoc bufinfo)
        {
            return null;
        }

        protected void UpdateStatus(ErrInfo info, BaseInfoSoc bi)
        {
            // Statuses without an exception, including a peer that closed, are only logged in
            // debug and never reach Connectionfail.
            if (info.ex == null)
            {
                LogInDebug(_settings.Name + " " + info.Result + " " + bi?.Debugstr);
            }
            else
            {
                LogException(_settings.Name + " " + info.Result + " " + bi?.Debugstr + " ", info.ex);
                Connectionfail(info, bi);
            }
        }

        internal ByteAppender NewReadBuff()
        {
            // A ReceiveBuffLen of zero or less gives 8192 bytes.
            return new ByteAppender(new byte[_settings.ReceiveBuffLen > 0 ? _settings.ReceiveBuffLen : 8192]);
        }

        protected void BeginRead(BaseInfoSoc bi)
        {
            // A plain BaseInfoSoc is wrapped so it has a buffer window and callback; without a
            // callback of its own the read completes in OnRead.
            SendInfo si = bi as SendInfo ?? new SendInfo(bi, null, null);
            if (si.ba == null)
                si.ba = NewReadBuff();
            try
            {
                si.soc.BeginReceive(si.ba.Buff, si.BufReadStartPoint, si.BufReadSize, SocketFlags.None, si.Callback ?? OnRead, si);
            }
            catch (Exception ex)
            {
                // A receive that cannot be started closes the socket, so the read cycle ends here.
                si.Close();
                UpdateStatus(new ErrInfo(ActionResult.Exception) { ex = ex }, si);
            }
        }

        private void OnRead(IAsyncResult ar)
        {
            SendInfo si = (SendInfo)ar.AsyncState;
            try
            {
                int n = si.soc.EndReceive(ar);
                // Zero bytes means the peer closed: the socket is closed and Fail_No_Reason is
                // reported without an exception.
                if (n <= 0)
                {
                    si.Close();
                    UpdateStatus(new ErrInfo(ActionResult.Fail_No_Reason), si);
                    return;
                }
                // Tells onReadOK how much of the buffer holds data, e.g. 5 bytes read into an
                // 8192-byte buffer gives 5.
                si.ByteCount = n;
                SendInfo reply = onReadOK(si);
                if (reply != null)
                    _sendData.RunAsyncAction(reply);
                // The next read starts while the reply may still be sending; with no reply, a new
                // SendInfo with no buffer gets a fresh one in BeginRead and keeps the same
                // callback.
                BeginRead(reply != null ? reply.GetReplyInfo(this) : new SendInfo(si, null, si.Callback));
            }
            catch (Exception ex)
            {
                si.Close();
                UpdateStatus(new ErrInfo(ActionResult.Exception) { ex = ex }, si);
            }
        }

        /// <summary>
        /// Sends a BaseInfoSoc's bytes on its socket without waiting.
        /// </summary>
        protected class AsyncSender
        {
            private readonly ComSocketBase _parent;

            public AsyncSender(ComSocketBase parent)
            {
                _parent = parent;
            }

            public void RunAsyncAction(BaseInfoSoc bi)
            {
                try
                {
                    // All of the reply's bytes, from 0 to its Length, are handed to one
                    // asynchronous send.
                    bi.soc.BeginSend(bi.ba.Buff, 0, bi.ba.Length, SocketFlags.None, OnSent, bi);
                }
                catch (Exception ex)
                {
                    _parent.UpdateStatus(new ErrInfo(ActionResult.Exception) { ex = ex }, bi);
                }
            }

            private void OnSent(IAsyncResult ar)
            {
                BaseInfoSoc bi = (BaseInfoSoc)ar.AsyncState;
                try
                {
                    // A send failure goes to UpdateStatus with its exception, and so on to
                    // Connectionfail.
                    bi.soc.EndSend(ar);
                }
                catch (Exception ex)
                {
                    _parent.UpdateStatus(new ErrInfo(ActionResult.Exception) { ex = ex }, bi);
                }
            }
        }
    }
}
