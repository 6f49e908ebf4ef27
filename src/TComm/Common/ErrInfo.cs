using System;

namespace TComm.Common
{
    /// <summary>
    /// What a socket step was doing when its status was reported.
    /// </summary>
    public enum ActionResult
    {
        Fail_No_Reason,
        Exception,
        Listening,
        Connected_read_waiting
    }

    /// <summary>
    /// Status of a socket step; ex is set when it failed.
    /// </summary>
    public class ErrInfo
    {
        public ActionResult Result;
        public Exception ex;

        public ErrInfo(ActionResult result)
        {
            Result = result;
        }
    }
}
