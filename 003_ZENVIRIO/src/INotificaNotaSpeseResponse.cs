/*
 * Exposes a read-only outcome to COM clients through a dual interface: a success flag, a message,
 * and results and errors as enumerables.
 */
using IO.Swagger.Model;
using System;
using System.Collections;
using System.Runtime.InteropServices;

namespace ZENVIRIO
{

    [ComVisible(true)]
    [Guid("59a01624-43ab-4655-8ff0-d6aced4d2fee")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface INotificaNotaSpeseResponse
    {
        [DispId(1)]
        bool Success { get; }
        [DispId(2)]
        string Message { get; }
        /// <summary>
        /// Non-generic IEnumerable is used because COM cannot expose generic interfaces.
        /// </summary>
        [DispId(3)]
        IEnumerable Results { get; }
        [DispId(4)]
        IEnumerable Errors { get; }
    }
}
