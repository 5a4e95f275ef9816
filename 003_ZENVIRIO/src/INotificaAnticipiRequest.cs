/*
 * Dual COM interface for a batch of AnticipoNotifica entries. NotificaAnticipi reads
 * NotificaAnticipi and converts each entry to a model item.
 */
using System;
using System.Collections;
using System.Runtime.InteropServices;

namespace ZENVIRIO
{
    [ComVisible(true)]
    [Guid("26c7ee1e-11ed-41ba-8091-7d54c928c855")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface INotificaAnticipiRequest
    {
        [DispId(1)]
        IEnumerable NotificaAnticipi { get; }
        [DispId(2)]
        void AddNotificaAnticipo(AnticipoNotifica e);
    }
}
