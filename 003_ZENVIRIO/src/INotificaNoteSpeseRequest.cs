/*
 * Describes a COM-visible request that gathers NotaSpeseNotifica items, added one at a time
 * through AddNotificaNotaSpese and read back as a non-generic enumerable.
 */
using IO.Swagger.Model;
using System;
using System.Collections;
using System.Runtime.InteropServices;

namespace ZENVIRIO
{
    [ComVisible(true)]
    [Guid("0451cd1f-938e-433e-8f95-507956b2c8f2")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface INotificaNoteSpeseRequest
    {
        [DispId(1)]
        IEnumerable NotificaNoteSpese { get; }

        [DispId(2)]
        void AddNotificaNotaSpese(NotaSpeseNotifica e);
    }
}
