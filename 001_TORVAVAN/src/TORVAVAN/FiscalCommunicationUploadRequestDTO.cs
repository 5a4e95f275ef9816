/*
 * An internal request body that is not exposed to COM, whose public fields ToJson serializes
 * through the shared factory. With no constructor, the strings start null and contentNotNull
 * starts false until the caller assigns them.
 */
using TORVAVAN.Serialization;

namespace TORVAVAN
{
    class FiscalCommunicationUploadRequestDTO
    {
        public string appName;
        public string base64FileContent;
        public string codiceFiscale;
        public string codiceFiscaleFirmatario;
        public string fileName;
        public string id;
        public string pinFirmatario;
        public string securityToken;
        public string sender;
        public bool contentNotNull;
        public string transmitter;

        internal string ToJson()
        {
            var serializer = SerializerFactory<FiscalCommunicationUploadRequestDTO>.Create(SerializerType.Json);
            return serializer.Serialize(this);
        }
    }
}
