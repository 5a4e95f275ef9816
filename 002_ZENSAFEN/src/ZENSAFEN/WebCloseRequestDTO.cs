using System.Xml.Serialization;

namespace ZENSAFEN
{
    /// <summary>
    /// ComVisible with ClassInterfaceType.None means COM clients get no generated class interface
    /// and reach members only through interfaces the class implements, so adding a public property
    /// here does not by itself make it callable from COM.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class WebCloseRequestDTO : _WebCloseRequestDTO
    {
        #region Classi membro
        #endregion

        #region Variabili

        /// <summary>
        /// Each property only reads or writes its backing field, with no validation, trimming or
        /// conversion, so whatever a caller assigns comes back unchanged.
        /// </summary>
        private string _IDDich;
        public string IDDich
        {
            get { return _IDDich; }
            set { _IDDich = value; }
        }

        private string _PrintMode;
        public string PrintMode
        {
            get { return _PrintMode; }
            set { _PrintMode = value; }
        }

        private string _TeleMode;
        public string TeleMode
        {
            get { return _TeleMode; }
            set { _TeleMode = value; }
        }

        private string _NotDelete;
        public string NotDelete
        {
            get { return _NotDelete; }
            set { _NotDelete = value; }
        }

        private string _SHA;
        public string SHA
        {
            get { return _SHA; }
            set { _SHA = value; }
        }

        private string _DataOutList;
        public string DataOutList
        {
            get { return _DataOutList; }
            set { _DataOutList = value; }
        }

        private string _DataOutFormat;
        public string DataOutFormat
        {
            get { return _DataOutFormat; }
            set { _DataOutFormat = value; }
        }

        private string _DataOutMode;
        public string DataOutMode
        {
            get { return _DataOutMode; }
            set { _DataOutMode = value; }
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

        #endregion

        #region Metodi e Funzioni

        /// <summary>
        /// Seeds the string fields with empty strings, so a new request reads as empty rather than
        /// null for those fields.
        /// </summary>
        public WebCloseRequestDTO()
        {
            _IDDich = "";
            _PrintMode = "";
            _TeleMode = "";
            _NotDelete = "";
            _SHA = "";
            _DataOutFormat = "";
            _DataOutMode = "";
            _IDSystem = "";
            _IDSimulation = "";
            _TokenAuth = "";
        }
        #endregion
    }
}
