using System.Xml.Serialization;

namespace ZENSAFEN
{
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public partial class LoginRequestDTO : _LoginRequestDTO
    {
        #region Classi membro

        #endregion

        #region Variabili

        private string _versioneservizio;
        public string versioneservizio
        {
            get { return _versioneservizio; }
            set { _versioneservizio = value; }
        }

        private string _aziendaId;
        public string aziendaId
        {
            get { return _aziendaId; }
            set { _aziendaId = value; }
        }

        private string _idCorrelation;
        public string idCorrelation
        {
            get { return _idCorrelation; }
            set { _idCorrelation = value; }
        }

        private string _idRequest;
        public string idRequest
        {
            get { return _idRequest; }
            set { _idRequest = value; }
        }

        private string _agyoId;
        public string agyoId
        {
            get { return _agyoId; }
            set { _agyoId = value; }
        }

        /// <summary>
        /// This is the only non-string member, so its default is false rather than an empty string.
        /// </summary>
        private bool _flagContratto;
        public bool flagContratto
        {
            get { return _flagContratto; }
            set { _flagContratto = value; }
        }

        #endregion

        #region Metodi e Funzioni

        /// <summary>
        /// Because every field is set here, reading or serializing a fresh request yields empty
        /// strings instead of null; a field added later needs its own line here to keep that
        /// behaviour.
        /// </summary>
        public LoginRequestDTO()
        {
            _versioneservizio = "";
            _aziendaId = "";
            _idCorrelation = "";
            _idRequest = "";
            _agyoId = "";
            _flagContratto = false;
        }

        #endregion
    }
}
