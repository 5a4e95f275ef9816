/*
 * A COM-visible record of dates, double amounts, integer ids, boolean flags and free strings, with
 * no logic or validation. Nothing ties fields together, so keeping Importo, ImportoInValuta and
 * Cambio, or Km and RimborsoKm, consistent rests with whoever fills it.
 */
using System;
using System.Web;
using System.Runtime.InteropServices;

namespace ZENVIRIO
{
    [ComVisible(true)]    
    [Guid("22897b77-d350-47df-b565-8379f80b071b")]
    [ClassInterface(ClassInterfaceType.None)]
    public class NotaSpese : INotaSpese
    {
        public double Cambio { get; set; }
        public DateTime DataCambio { get; set; }
        public DateTime DataSpesa { get; set; }
        public string Descrizione { get; set; }
        public Boolean FlgFatturaSocieta { get; set; }
        public Boolean FlgSpesaIndeducibile { get; set; }
        public Boolean FlgSpesaRappresentanza { get; set; }
        public int IdAttivita { get; set; }
        public int IdCausale { get; set; }
        public int IdCollaboratore { get; set; }
        public int IdNodo { get; set; }
        public int IdProgetto { get; set; }
        public int IdSpesa { get; set; }
        public double Importo { get; set; }
        public double ImportoInValuta { get; set; }
        public int Km { get; set; }
        public double RimborsoKm { get; set; }
        public string Valuta { get; set; }
        /// <summary>
        /// IdAnticipoCollegato and ImportoAnticipoUtilizzato are plain values; no link to an
        /// Anticipo instance is kept or checked here.
        /// </summary>
        public int IdAnticipoCollegato { get; set; }
        public double ImportoAnticipoUtilizzato { get; set; }
        public Boolean FlgRimborsabile { get; set; }
        /// <summary>
        /// These external codes and descriptions are free strings and stay null until set.
        /// </summary>
        public string CodCommessaExt { get; set; }
        public string DescCommessaExt { get; set; }
        public string CodPrjExt { get; set; }
        public string DescPrjExt { get; set; }
        public int IdIncarico { get; set; }
        public string CentroDiCosto { get; set; }
        public string TargaAuto { get; set; }
        public string TipoPagamento { get; set; }
        public string DescPagamento { get; set; }
        public string Trasferta { get; set; }
    
        /// <summary>
        /// Parameterless for COM creation; ints and doubles start at zero, strings null, dates
        /// DateTime.MinValue.
        /// </summary>
        public NotaSpese() { }
    }
}
