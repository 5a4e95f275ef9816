/*
 * Dual COM interface pairing an IdAnticipo with an Esito code. NotificaAnticipi copies both into
 * each outgoing entry.
 */
using System;
using System.Runtime.InteropServices;

namespace ZENVIRIO
{
    [ComVisible(true)]
    [Guid("faa9256c-7b51-409c-882e-483f9bd0a9ea")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IAnticipoNotifica
    {
        [DispId(1)]
        int IdAnticipo { get; set; }
        [DispId(2)]
        int Esito { get; set; }
    }
}
