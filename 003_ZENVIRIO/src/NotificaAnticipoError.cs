/*
 * A COM-visible pairing of an IdAnticipo with an Error string, implementing
 * INotificaAnticipiErrors; it carries data only.
 */
using System;
using System.Web;
using System.Runtime.InteropServices;

namespace ZENVIRIO
{
    [ComVisible(true)]    
    [Guid("7f9dbce9-5b12-4f08-8536-10e7bc760000")]
    [ClassInterface(ClassInterfaceType.None)]
    public class NotificaAnticipoError : INotificaAnticipiErrors
    {
        public int IdAnticipo { get; set; }
        public string Error { get; set; }
        
        public NotificaAnticipoError() { }
        
    }
}
