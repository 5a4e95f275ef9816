/*
 * Dual COM interface for the outcome of an Anticipo query. NotaSpeseClient passes a list of
 * Anticipo on a 200 code and null otherwise.
 */
using System;
using System.Collections;
using System.Runtime.InteropServices;

namespace ZENVIRIO
{
    [ComVisible(true)]
    [Guid("8ecb2f40-735a-4b88-ad40-084258b5b6fa")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IAnticipiResponse
    {
        [DispId(1)]
        Boolean Success { get; }
        [DispId(2)]
        string Message { get; }
        [DispId(3)]
        IEnumerable Anticipi { get; }
    }
}
