/*
 * A COM-visible record of public read-write properties with no logic; values set by one caller are
 * read back unchanged, and nothing checks ranges or links between fields.
 */
using System;
using System.Web;
using System.Runtime.InteropServices;

namespace ZENVIRIO
{
    [ComVisible(true)]    
    [Guid("c466b01a-7e79-4d7f-8af1-8d9ab0268cd6")]
    [ClassInterface(ClassInterfaceType.None)]
    public class Anticipo : IAnticipo
    {
        public double Cambio { get; set; }
        public DateTime DataCambio { get; set; }
        public DateTime DataErogazione { get; set; }
        public DateTime DataRichiesta { get; set; }
        public int IdAnticipo { get; set; }
        public int IdAnticipoSaldato { get; set; }
        public int IdCollaboratore { get; set; }
        public double Importo { get; set; }
        public double ImportoInValuta { get; set; }
        public int TipoAnticipo { get; set; }
        public string Valuta { get; set; }

        /// <summary>
        /// Parameterless so COM clients can create it; properties start at zero, null or
        /// DateTime.MinValue.
        /// </summary>
        public Anticipo() {}
        
    }
}
