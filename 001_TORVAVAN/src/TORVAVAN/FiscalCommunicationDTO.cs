/*
 * Holds seven string settings: transmitter and sender ids, the company fiscal code, the file name
 * and content, and the signatory's fiscal code and PIN. COM clients reach the members only through
 * the _FiscalCommunicationDTO interface, because ClassInterfaceType.None makes the runtime expose
 * no class interface of its own.
 */
using System.Runtime.InteropServices;
namespace TORVAVAN
{
    [ClassInterface(ClassInterfaceType.None)]
    [ComVisible(true)]
    public class FiscalCommunicationDTO : _FiscalCommunicationDTO
    {
        private string _transmitterId;
        private string _senderId;
        private string _companyFiscalCode;
        private string _fileName;
        private string _fileContent;
        private string _signatoryFiscalCode;
        private string _signatoryPin;

        public string transmitterId
        {
            get { return _transmitterId; }
            set { _transmitterId = value; }
        }

        public string senderId
        {
            get { return _senderId; }
            set { _senderId = value; }
        }

        public string companyFiscalCode
        {
            get { return _companyFiscalCode; }
            set { _companyFiscalCode = value; }
        }

        public string fileName
        {
            get { return _fileName; }
            set { _fileName = value; }
        }

        public string fileContent
        {
            get { return _fileContent; }
            set { _fileContent = value; }
        }

        public string signatoryFiscalCode
        {
            get { return _signatoryFiscalCode; }
            set { _signatoryFiscalCode = value; }
        }

        public string signatoryPin
        {
            get { return _signatoryPin; }
            set { _signatoryPin = value; }
        }

        /// <summary>
        /// Every field starts as an empty string, so a COM caller that sets only some properties
        /// reads "" rather than null from the rest.
        /// </summary>
        public FiscalCommunicationDTO()
        {
            _transmitterId = "";
            _senderId = "";
            _companyFiscalCode = "";
            _fileName = "";
            _fileContent = "";
            _signatoryFiscalCode = "";
            _signatoryPin = "";
        }

    }
}
