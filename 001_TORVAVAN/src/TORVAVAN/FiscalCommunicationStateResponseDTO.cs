/*
 * FromJson fills an instance from a JSON reply through the shared serializer factory, and COM
 * clients then read it through the _FiscalCommunicationStateResponseDTO interface. IsError and
 * Message carry the outcome, and the remaining ten properties hold the details the reply supplies.
 */
using TORVAVAN.Serialization;
using System.Runtime.InteropServices;

namespace TORVAVAN
{
    [ClassInterface(ClassInterfaceType.None)]
    [ComVisible(true)]
    public class FiscalCommunicationStateResponseDTO : _FiscalCommunicationStateResponseDTO
    {
        /// <summary>
        /// No constructor sets defaults here. IsError reads false and the string properties read
        /// null unless the deserializer assigns them.
        /// </summary>
        private bool _IsError;

        public bool IsError
        {
            get { return _IsError; }
            set { _IsError = value; }
        }

        private string _Message;
        public string Message
        {
            get { return _Message; }
            set { _Message = value; }
        }

        private string _Hubid;
        public string Hubid
        {
            get { return _Hubid; }
            set { _Hubid = value; }
        }

        private string _SdiId;
        public string SdiId
        {
            get { return _SdiId; }
            set { _SdiId = value; }
        }

        /// <summary>
        /// Anno and Periodo are ints, so a value the deserializer never assigns reads 0, the same
        /// as an explicit 0.
        /// </summary>
        private int _Anno;
        public int Anno
        {
            get { return _Anno; }
            set { _Anno = value; }
        }

        private string _CodiceFiscale;
        public string CodiceFiscale
        {
            get { return _CodiceFiscale; }
            set { _CodiceFiscale = value; }
        }

        private string _FileName;
        public string FileName
        {
            get { return _FileName; }
            set { _FileName = value; }
        }

        private int _Periodo;
        public int Periodo
        {
            get { return _Periodo; }
            set { _Periodo = value; }
        }

        private string _Sender;
        public string Sender
        {
            get { return _Sender; }
            set { _Sender = value; }
        }

        private string _Transmitter;
        public string Transmitter
        {
            get { return _Transmitter; }
            set { _Transmitter = value; }
        }

        private string _Stato;
        public string Stato
        {
            get { return _Stato; }
            set { _Stato = value; }
        }

        private string _Tipo;
        public string Tipo
        {
            get { return _Tipo; }
            set { _Tipo = value; }
        }

        /// <summary>
        /// Nothing is caught here, so an exception the deserializer raises on malformed JSON
        /// reaches the caller. This differs from Error.FromJson, whose failure GetException
        /// swallows.
        /// </summary>
        internal static FiscalCommunicationStateResponseDTO FromJson(string json)
        {
            var serializer = SerializerFactory<FiscalCommunicationStateResponseDTO>.Create(SerializerType.Json);
            return serializer.Deserialize(json);
        }
    }
}
