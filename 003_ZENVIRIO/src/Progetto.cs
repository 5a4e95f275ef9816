/*
 * A COM-visible record of three groups, Progetto, Nodo and Attivita, each with a string code, a
 * string description and an integer id.
 */
using System;
using System.Web;
using System.Runtime.InteropServices;

namespace ZENVIRIO
{
    /// <summary>
    /// With no constructor written, the implicit public parameterless one lets COM clients create
    /// it like the other classes here.
    /// </summary>
    [ComVisible(true)]    
    [Guid("17dd2307-6d73-4179-8e38-78ff1eefe44c")]
    [ClassInterface(ClassInterfaceType.None)]
    public class Progetto : IProgetto
    {
        public string CodiceAttivita { get; set; }
        public string CodiceNodo { get; set; }
        public string CodiceProgetto { get; set; }
        public string DescrizioneAttivita { get; set; }
        public string DescrizioneNodo { get; set; }
        public string DescrizioneProgetto { get; set; }
        public int IdAttivita { get; set; }
        public int IdNodo { get; set; }
        public int IdProgetto { get; set; }
    }
}
