/*
 * Holds the five strings of a login request: versioneservizio, aziendaId, idCorrelation, idRequest
 * and agyoId. The class has no JSON method of its own, and COM clients set it through
 * _LoginRequestDTO.
 */
using System.Runtime.InteropServices;
namespace TORVAVAN
{
    [ClassInterface(ClassInterfaceType.None)]
    [ComVisible(true)]
    public class LoginRequestDTO : _LoginRequestDTO
    {
        private string _versioneservizio;
        private string _aziendaId;
        private string _idCorrelation;
        private string _idRequest;
        private string _agyoId;

        public string versioneservizio
        {
            get { return _versioneservizio; }
            set { _versioneservizio = value; }
        }

        public string aziendaId
        {
            get { return _aziendaId; }
            set { _aziendaId = value; }
        }

        public string idCorrelation
        {
            get { return _idCorrelation; }
            set { _idCorrelation = value; }
        }

        public string idRequest
        {
            get { return _idRequest; }
            set { _idRequest = value; }
        }

        public string agyoId
        {
            get { return _agyoId; }
            set { _agyoId = value; }
        }

        /// <summary>
        /// Each field starts as an empty string, so properties a caller never sets read "" rather
        /// than null.
        /// </summary>
        public LoginRequestDTO()
        {
            _versioneservizio = "";
            _aziendaId = "";
            _idCorrelation = "";
            _idRequest = "";
            _agyoId = "";
        }
    }
}
