/*
 * Dual COM interface for the outcome of a Collaboratore query. The client passes a list of
 * Collaboratore on a 200 code and null on failure.
 */
using System;
using System.Collections;
using System.Runtime.InteropServices;

namespace ZENVIRIO
{
    [ComVisible(true)]
    [Guid("dffa7c71-8d12-4f96-9af8-58bd24b1689b")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface ICollaboratoriResponse
    {
        [DispId(1)]
        Boolean Success { get; }
        [DispId(2)]
        string Message { get; }
        [DispId(3)]
        IEnumerable Collaboratori { get; }
    }
}
