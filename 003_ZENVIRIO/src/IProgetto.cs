/*
 * Declares a COM-visible dual interface of nine read-write properties, forming three id, code and
 * description triples for Progetto, Nodo and Attivita.
 */
using System;
using System.Runtime.InteropServices;

namespace ZENVIRIO
{
    [ComVisible(true)]
    [Guid("951ebff9-d90b-46f3-bbe7-d8083f5af24a")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IProgetto
    {
        /// <summary>
        /// Late-bound COM callers resolve members by these DispIds 1 through 9, so renumbering them
        /// breaks existing callers.
        /// </summary>
        [DispId(1)]
        int IdProgetto { get; set; }
        [DispId(2)]
        string CodiceProgetto { get; set; }
        [DispId(3)]
        string DescrizioneProgetto { get; set; }
        [DispId(4)]
        int IdNodo { get; set; }        
        [DispId(5)]
        string CodiceNodo { get; set; }
        [DispId(6)]
        string DescrizioneNodo { get; set; }
        [DispId(7)]
        int IdAttivita { get; set; }
        [DispId(8)]
        string CodiceAttivita { get; set; }
        [DispId(9)]
        string DescrizioneAttivita { get; set; }


    }
}
