/*
 * Declares a COM-visible dual interface pairing an integer IdSpesa with an Error string, both
 * readable and writable by COM clients.
 */
using IO.Swagger.Model;
using System;
using System.Runtime.InteropServices;

namespace ZENVIRIO
{
    [ComVisible(true)]
    [Guid("9e2a7c41-db48-49aa-ba52-a3f0abe5c756")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface INotificaNoteSpeseErrors
    {
        [DispId(1)]
        int IdSpesa { get; set; }
        [DispId(2)]
        string Error { get; set; }
    }
}
