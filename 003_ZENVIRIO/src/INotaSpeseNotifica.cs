/*
 * Dual COM interface pairing an IdSpesa with an Esito code. NotificaNotaSpese sends each such pair
 * to the service.
 */
using System;
using System.Runtime.InteropServices;

namespace ZENVIRIO
{
    [ComVisible(true)]
    [Guid("da1053ca-6c2e-4a1d-9364-8bd937d2df8f")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface INotaSpeseNotifica
    {
        [DispId(1)]
        int IdSpesa { get; set; }
        [DispId(2)]
        int Esito { get; set; }
    }
}
