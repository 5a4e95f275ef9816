/*
 * A COM-visible record of a description, an integer IdCausale and four boolean flags, with no
 * logic.
 */
using System;
using System.Web;
using System.Runtime.InteropServices;

namespace ZENVIRIO
{
    /// <summary>
    /// ClassInterfaceType.None exposes members to COM only through ICausaleSpesa, so a new property
    /// needs a matching interface member to be seen.
    /// </summary>
    [ComVisible(true)]
    [Guid("aaa28d0a-97c1-4cca-845d-4935bba46819")]
    [ClassInterface(ClassInterfaceType.None)]
    public class CausaleSpesa : ICausaleSpesa
    {
        public string Descrizione { get; set; }
        public bool FlgRiaddebito { get; set;}
        public bool FlgRimborsabile { get; set; }
        public bool FlgRimborsoKm { get; set; }
        public bool FlgUsoAuto { get; set; }
        public int IdCausale { get; set; }
        
        public CausaleSpesa() { }
    
    }
}
