/*
 * Dual COM interface for the outcome of a NotaSpese query. The client passes a NotaSpese list on a
 * 200 code and null otherwise.
 */
using System;
using System.Collections;
using System.Runtime.InteropServices;

namespace ZENVIRIO
{
    [ComVisible(true)]
    [Guid("bcbbd442-58b9-4984-823b-baf65b649463")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface INotaSpeseResponse
    {
        [DispId(1)]
        Boolean Success { get; }
        [DispId(2)]
        string Message { get; }
        [DispId(3)]
        IEnumerable NoteSpese { get; }
    }
}
