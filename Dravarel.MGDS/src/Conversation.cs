namespace Dravarel.MGDS
{
    using System;

    /// <summary>
    /// A conversation with the CAD application. Every Cad call is made inside one. The application
    /// counts the conversations, so one started inside another is harmless.
    /// </summary>
    public class Conversation : IDisposable
    {
        private bool started;

        /// <summary>
        /// Starts the conversation; a second Start on the same object does nothing.
        /// </summary>
        public void Start()
        {
            if (started) return;
            MCad.CadClearErrors();
            if (MCad.CadConvStart() == (int)Conv.Ret.Fail)
            {
                Cad.ApiErrorException("Conversation.Start", IsiMessage.IDS_ISI_CADLINK_CONVSTARTFAIL);
            }
            started = true;
        }

        /// <summary>
        /// Stops the conversation; a Stop after a Stop does nothing.
        /// </summary>
        public void Stop()
        {
            if (!started) return;
            started = false;
            MCad.CadConvStop();
        }

        /// <summary>
        /// Stops the conversation if it is still started.
        /// </summary>
        public void Dispose()
        {
            Stop();
        }
    }
}
