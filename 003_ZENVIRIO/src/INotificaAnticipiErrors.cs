/*
 * Dual COM interface for one per-item notification error: an IdAnticipo and an Error string.
 */
using System;
using System.Runtime.InteropServices;

namespace ZENVIRIO
{
    [ComVisible(true)]
    [Guid("fde59f7c-8cb6-4318-adb1-7d78742db8c2")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface INotificaAnticipiErrors
    {
        [DispId(1)]
        int IdAnticipo { get; set; }
        [DispId(2)]
        string Error { get; set; }
    }
}
