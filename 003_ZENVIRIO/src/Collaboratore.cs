/*
 * A COM-visible record of two integer ids and three strings, set and read freely with no checks.
 */
using System;
using System.Web;
using System.Runtime.InteropServices;

namespace ZENVIRIO
{
    /// <summary>
    /// The fixed Guid keeps the COM class identity stable across builds, so registered clients keep
    /// finding it.
    /// </summary>
    [ComVisible(true)]    
    [Guid("37cc1860-eb70-4e38-a31d-a37115b3f846")]
    [ClassInterface(ClassInterfaceType.None)]
    public class Collaboratore : ICollaboratore
    {
        public int IdAuCollaboratore { get; set; }
        public int IdCollaboratore { get; set; }
        public string DenominazioneEstesa { get; set; }
        public string CentroDiCosto { get; set; }
        public string IdCollaboratoreAmministrazione { get; set; }
        
        public Collaboratore() { }
        
    }
}
