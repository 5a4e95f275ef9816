/*
 * Dual COM interface reporting whether Initialize logged in. On failure its message carries the
 * caught exception's text.
 */
using System;
using System.Runtime.InteropServices;

namespace ZENVIRIO
{
    [ComVisible(true)]
    [Guid("b0839f15-fcbf-4b54-be08-a2f278d907b4")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IInitializationResponse
    {
        [DispId(1)]
        Boolean Success { get; }
        [DispId(2)]
        string Message { get; }
    }
}
