/*
 * A COM-visible pair of integers, Esito and IdAnticipo, gathered into NotificaAnticipiRequest
 * through AddNotificaAnticipo.
 */
using System;
using System.Web;
using System.Runtime.InteropServices;


namespace ZENVIRIO
{
    [ComVisible(true)]    
    [Guid("5c22673b-b20e-4cb1-bc78-31d1f3815684")]
    [ClassInterface(ClassInterfaceType.None)]
    public class AnticipoNotifica : IAnticipoNotifica
    {
        public int Esito { get; set; }
        public int IdAnticipo { get; set; }
        public AnticipoNotifica() {}
    }

}
