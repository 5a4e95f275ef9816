/*
 * A COM-visible pairing of an IdSpesa with an Error string, implementing INotificaNoteSpeseErrors;
 * it carries data only.
 */
using System;
using System.Web;
using System.Runtime.InteropServices;

namespace ZENVIRIO
{
    [ComVisible(true)]    
    [Guid("f6d01891-3b16-4d65-89a3-6afbc3428f77")]
    [ClassInterface(ClassInterfaceType.None)]
    public class NotificaNotaSpeseError : INotificaNoteSpeseErrors
    {
        public int IdSpesa { get; set; }
        public string Error { get; set; }
        public NotificaNotaSpeseError() {}
    }
}
