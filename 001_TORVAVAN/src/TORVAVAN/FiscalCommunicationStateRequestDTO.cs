/*
 * Holds appName, id, securityToken and hubId, and ToJson writes them to JSON through the shared
 * serializer factory. COM clients see the class only through its
 * _FiscalCommunicationStateRequestDTO interface.
 */
using TORVAVAN.Serialization;
using System.Runtime.InteropServices;

namespace TORVAVAN
{
    [ClassInterface(ClassInterfaceType.None)]
    [ComVisible(true)]
    public class FiscalCommunicationStateRequestDTO : _FiscalCommunicationStateRequestDTO
    {
        private string _appName;
        public string appName
        {
            get { return _appName; }
            set { _appName = value; }
        }

        private string _id;
        public string id
        {
            get { return _id; }
            set { _id = value; }
        }

        private string _securityToken;
        public string securityToken
        {
            get { return _securityToken; }
            set { _securityToken = value; }
        }

        private string _hubId;
        public string hubId
        {
            get { return _hubId; }
            set { _hubId = value; }
        }

        /// <summary>
        /// Empty-string defaults mean ToJson sees "" instead of null for any property the caller
        /// leaves unset.
        /// </summary>
        public FiscalCommunicationStateRequestDTO()
        {
            _appName = "";
            _id = "";
            _securityToken = "";
            _hubId = "";
        }

        internal string ToJson()
        {
            var serializer = SerializerFactory<FiscalCommunicationStateRequestDTO>.Create(SerializerType.Json);
            return serializer.Serialize(this);
        }
    }
}
