/*
 * Dual COM interface whose read-write properties hold one Anticipo record. NotaSpeseClient fills
 * Anticipo objects by reflection, copying each same-named property from the generated API model.
 */
using System;
using System.Runtime.InteropServices;

namespace ZENVIRIO
{
    [ComVisible(true)]
    [Guid("ded6b541-c137-4b9a-a615-18f619517ef4")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IAnticipo
    {
        /// <summary>
        /// DispId numbers give each property its late-bound dispatch identity, so callers that bind
        /// by number depend on them keeping their values.
        /// </summary>
        [DispId(1)]
        int IdAnticipo { get; set; }
        [DispId(2)]
        int IdCollaboratore{ get; set; }
        [DispId(3)]
        int TipoAnticipo { get; set; }
        [DispId(4)]
        DateTime DataRichiesta { get; set; }
        [DispId(5)]
        DateTime DataErogazione { get; set; }
        [DispId(6)]
        Double Importo { get; set; }
        [DispId(7)]
        string Valuta { get; set; }
        [DispId(8)]
        Double ImportoInValuta { get; set; }
        [DispId(9)]
        DateTime DataCambio { get; set; }
        [DispId(10)]
        Double Cambio { get; set; }
        [DispId(11)]
        int IdAnticipoSaldato { get; set; }
    }
}
