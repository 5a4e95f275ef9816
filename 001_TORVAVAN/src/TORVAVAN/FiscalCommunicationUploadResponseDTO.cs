/*
 * Holds an upload reply made of an IsError flag, Message, SdiId, HubId and Url. FromJson fills it
 * from JSON through the shared serializer factory, and COM clients read it through
 * _FiscalCommunicationUploadResponseDTO.
 */
using TORVAVAN.Serialization;
using System.Runtime.InteropServices;

namespace TORVAVAN
{
    [ClassInterface(ClassInterfaceType.None)]
    [ComVisible(true)]
    public class FiscalCommunicationUploadResponseDTO : _FiscalCommunicationUploadResponseDTO
    {
        private string _Message;

        public string Message
        {
            get { return _Message; }
            set { _Message = value; }
        }

        private bool _IsError;

        public bool IsError
        {
            get { return _IsError; }
            set { _IsError = value; }
        }

        private string _SdiId;

        public string SdiId
        {
            get { return _SdiId; }
            set { _SdiId = value; }
        }
        private string _HubId;

        public string HubId
        {
            get { return _HubId; }
            set { _HubId = value; }
        }

        private string _Url;

        public string Url
        {
            get { return _Url; }
            set { _Url = value; }
        }

        /// <summary>
        /// Deserializer exceptions are not caught, so malformed JSON reaches the caller. Fields the
        /// deserializer does not assign leave the strings null and IsError false.
        /// </summary>
        internal static FiscalCommunicationUploadResponseDTO FromJson(string json)
        {
            var serializer = SerializerFactory<FiscalCommunicationUploadResponseDTO>.Create(SerializerType.Json);
            return serializer.Deserialize(json);
        }
    }
}
