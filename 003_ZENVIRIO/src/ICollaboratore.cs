/*
 * Dual COM interface for one Collaboratore record. RichiestaCollaboratori and
 * RichiestaCollaboratore fill instances by copying same-named properties from the API model.
 */
using System;
using System.Runtime.InteropServices;

namespace ZENVIRIO
{
    [ComVisible(true)]
    [Guid("cea9bd91-7452-4742-83c7-1a2b7ebd2d2f")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface ICollaboratore
    {
        [DispId(1)]
        int IdCollaboratore { get; set; }
        [DispId(2)]
        int IdAuCollaboratore { get; set; }
        [DispId(3)]
        string DenominazioneEstesa { get; set; }
        [DispId(4)]
        string CentroDiCosto { get; set; }
        /// <summary>
        /// Unlike IdCollaboratore, this identifier is a string.
        /// </summary>
        [DispId(5)]
        string IdCollaboratoreAmministrazione { get; set; }
    }
}
