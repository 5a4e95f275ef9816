/*
 * Dual COM interface for one CausaleSpesa record: an id, a description and four Boolean flags.
 * NotaSpeseClient fills instances through a name-matched reflection copy from the API model.
 */
using System;
using System.Runtime.InteropServices;

namespace ZENVIRIO
{
    [ComVisible(true)]
    [Guid("040d1c87-d1db-4fa0-af08-95584691e06a")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface ICausaleSpesa
    {
        [DispId(1)]
        int IdCausale { get; set; }
        [DispId(2)]
        string Descrizione { get; set; }
        [DispId(3)]
        Boolean FlgRiaddebito { get; set; }
        [DispId(4)]
        Boolean FlgRimborsabile { get; set; }
        [DispId(5)]
        Boolean FlgUsoAuto { get; set; }
        [DispId(6)]
        Boolean FlgRimborsoKm { get; set; }

    }
}
