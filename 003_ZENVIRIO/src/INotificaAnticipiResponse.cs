/*
 * Dual COM interface for the outcome of a notification batch. On a 200 code the client passes
 * accepted IdAnticipo values as Results and per-item errors as Errors, and both are null
 * otherwise.
 */
using System;
using System.Collections;
using System.Runtime.InteropServices;

namespace ZENVIRIO
{
    [ComVisible(true)] 
    [Guid("9444517b-4e18-4b45-84f8-69c1f072fda1")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface INotificaAnticipiResponse
    {
        [DispId(1)]
        Boolean Success { get; }
        [DispId(2)]
        string Message { get; }
        [DispId(3)]
        IEnumerable Results { get; }
        [DispId(4)]
        IEnumerable Errors { get; }
    }
}
