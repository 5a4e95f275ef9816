using System.Xml.Serialization;

namespace ZENSAFEN
{
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class WebKillRequestDTO : _WebKillRequestDTO
    {
        #region Classi membro
        #endregion

        #region Variabili

        private string _IDDich;
        public string IDDich
        {
            get { return _IDDich; }
            set { _IDDich = value; }
        }

        /// <summary>
        /// DichType is the one field this request has beyond the status request, and the init
        /// request also carries a field of this name.
        /// </summary>
        private string _DichType;
        public string DichType
        {
            get { return _DichType; }
            set { _DichType = value; }
        }

        private string _SHA;
        public string SHA
        {
            get { return _SHA; }
            set { _SHA = value; }
        }

        private string _IDSystem;
        public string IDSystem
        {
            get { return _IDSystem; }
            set { _IDSystem = value; }
        }

        private string _TokenAuth;
        public string TokenAuth
        {
            get { return _TokenAuth; }
            set { _TokenAuth = value; }
        }

        #endregion

        #region Metodi e Funzioni

        /// <summary>
        /// Empty defaults rather than null let a caller read any field of a new request without a
        /// null check.
        /// </summary>
        public WebKillRequestDTO()
        {
            _IDDich = "";
            _DichType = "";
            _SHA = "";
            _IDSystem = "";
            _TokenAuth = "";
        }
        #endregion
    }
}
