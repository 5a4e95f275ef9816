/*
 * A COM-visible pair of integers, Esito and IdSpesa, collected into NotificaNotaSpeseRequest
 * through AddNotificaNotaSpese.
 */
using System;
using System.Web;
using System.Runtime.InteropServices;


namespace ZENVIRIO
{
    [ComVisible(true)]    
    [Guid("6286f3aa-a04e-4f3e-9dc9-5bd611f27adf")]
    [ClassInterface(ClassInterfaceType.None)]
    public class NotaSpeseNotifica : INotaSpeseNotifica
    {
        public int Esito { get; set; }
        public int IdSpesa { get; set; }
        public NotaSpeseNotifica() {}
    }

}
