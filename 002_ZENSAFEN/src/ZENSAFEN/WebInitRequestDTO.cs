using System.Xml.Serialization;


namespace ZENSAFEN
{
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class WebInitRequestDTO : _WebInitRequestDTO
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
        /// Track, TrackParam and TrackType are three independent strings, and nothing here requires
        /// that they be set together.
        /// </summary>
        private string _Track;
        public string Track
        {
            get { return _Track; }
            set { _Track = value; }
        }

        private string _DichType;
        public string DichType
        {
            get { return _DichType; }
            set { _DichType = value; }
        }

        private string _DichInfo;
        public string DichInfo
        {
            get { return _DichInfo; }
            set { _DichInfo = value; }
        }

        /// <summary>
        /// Token and TokenAuth are distinct fields with separate storage, so setting one leaves the
        /// other unchanged.
        /// </summary>
        private string _Token;
        public string Token
        {
            get { return _Token; }
            set { _Token = value; }
        }

        private string _TrackParam;
        public string TrackParam
        {
            get { return _TrackParam; }
            set { _TrackParam = value; }
        }

        private string _TrackType;
        public string TrackType
        {
            get { return _TrackType; }
            set { _TrackType = value; }
        }

        /// <summary>
        /// Blob shares its name and string type with a field of the close response.
        /// </summary>
        private string _Blob;
        public string Blob
        {
            get { return _Blob; }
            set { _Blob = value; }
        }

        private string _IDSystem;
        public string IDSystem
        {
            get { return _IDSystem; }
            set { _IDSystem = value; }
        }

        private string _IDSimulation;
        public string IDSimulation
        {
            get { return _IDSimulation; }
            set { _IDSimulation = value; }
        }

        private string _TokenAuth;
        public string TokenAuth
        {
            get { return _TokenAuth; }
            set { _TokenAuth = value; }
        }

        /// <summary>
        /// ExtraParams is a single string, and any structure inside it is left to the caller.
        /// </summary>
        private string _ExtraParams;
        public string ExtraParams
        {
            get { return _ExtraParams; }
            set { _ExtraParams = value; }
        }
        #endregion

        #region Metodi e Funzioni


        /// <summary>
        /// A field added to this class needs a matching line here, or it will start null unlike the
        /// rest.
        /// </summary>
        public WebInitRequestDTO()
        {
            _IDDich = "";
            _Track = "";
            _DichType = "";
            _DichInfo = "";
            _Token = "";
            _TrackParam = "";
            _TrackType = "";
            _Blob = "";
            _IDSystem = "";
            _IDSimulation = "";
            _TokenAuth = "";
            _ExtraParams = "";
        }
        #endregion
    }
}
