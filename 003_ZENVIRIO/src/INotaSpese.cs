/*
 * Dual COM interface for one NotaSpese record, with 31 read-write properties.
 * RichiestaNotaSpeseInternal builds each NotaSpese by copying every public property of the API
 * model onto it by name. Every model property therefore needs a same-named, type-compatible
 * property on NotaSpese; otherwise the copy throws and the whole query returns Success false.
 */
using System;
using System.Runtime.InteropServices;

namespace ZENVIRIO
{
    [ComVisible(true)]
    [Guid("6a8f17c7-f70e-440f-85bc-0bef554b190a")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface INotaSpese
    {
        [DispId(1)]
        int IdSpesa { get; set; }
        [DispId(2)]
        int IdCollaboratore { get; set; }
        [DispId(3)]
        int IdCausale { get; set; }
        [DispId(4)]
        string Descrizione { get; set; }
        [DispId(5)]
        DateTime DataSpesa { get; set; }
        /// <summary>
        /// Importo and ImportoInValuta sit next to Valuta, DataCambio and Cambio, but the client
        /// does no conversion between them; it copies each value as received.
        /// </summary>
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
        int Km { get; set; }
        [DispId(12)]
        Double RimborsoKm { get; set; }
        /// <summary>
        /// The Flg properties are plain Booleans, copied straight from the model.
        /// </summary>
        [DispId(13)]
        Boolean FlgFatturaSocieta { get; set; }
        [DispId(14)]
        Boolean FlgSpesaIndeducibile { get; set; }
        [DispId(15)]
        Boolean FlgSpesaRappresentanza { get; set; }
        /// <summary>
        /// DispIds continue in sequence through all 31 members, and late-bound callers rely on each
        /// number staying with its property.
        /// </summary>
        [DispId(16)]
        int IdProgetto { get; set; }
        [DispId(17)]
        int IdNodo { get; set; }
        [DispId(18)]
        int IdAttivita { get; set; }
        [DispId(19)]
        int IdAnticipoCollegato { get; set; }
        [DispId(20)]
        Double ImportoAnticipoUtilizzato { get; set; }
        [DispId(21)]
        Boolean FlgRimborsabile { get; set; }
        [DispId(22)]
        string CodCommessaExt { get; set; }
        [DispId(23)]
        string DescCommessaExt { get; set; }
        [DispId(24)]
        string CodPrjExt { get; set; }
        [DispId(25)]
        string DescPrjExt { get; set; }
        [DispId(26)]
        int IdIncarico { get; set; }
        [DispId(27)]
        string CentroDiCosto { get; set; }
        [DispId(28)]
        string TargaAuto { get; set; }
        /// <summary>
        /// TipoPagamento, DescPagamento and Trasferta are strings the client copies without
        /// parsing.
        /// </summary>
        [DispId(29)]
        string TipoPagamento { get; set; }
        [DispId(30)]
        string DescPagamento { get; set; }
        [DispId(31)]
        string Trasferta { get; set; }
    }
}
