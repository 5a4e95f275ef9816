/*
 * Exposes to COM, through a dual interface, a read-only response holding a success flag, a message
 * and a Progetti collection as non-generic IEnumerable.
 */
using IO.Swagger.Model;
using System;
using System.Collections;
using System.Runtime.InteropServices;

namespace ZENVIRIO
{

    [ComVisible(true)]
    [Guid("73ab9251-8f36-4ae6-a54e-c25f2c8dd0a9")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IProgettiResponse
    {
        [DispId(1)]
        bool Success { get; }
        [DispId(2)]
        string Message { get; }
        [DispId(3)]
        IEnumerable Progetti { get; }
    }
}
