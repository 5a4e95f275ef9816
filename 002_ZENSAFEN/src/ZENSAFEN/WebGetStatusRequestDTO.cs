/*
 * Carries the four string parameters of a status query behind pass-through properties, exposed to
 * COM without a generated class interface. The constructor sets all four to empty strings, so none
 * starts null.
 */
using System.Xml.Serialization;

namespace ZENSAFEN
{
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class WebGetStatusRequestDTO : _WebGetStatusRequestDTO
    {
        #region Classi membro
        #endregion

        #region Variabili

        /// <summary>
        /// These are the same fields as the kill request's, minus DichType, so a caller holding one
        /// request can fill the other field for field.
        /// </summary>
        private string _IDDich;
        public string IDDich
        {
            get { return _IDDich; }
            set { _IDDich = value; }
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

        public WebGetStatusRequestDTO()
        {
            _IDDich = "";
            _SHA = "";
            _IDSystem = "";
            _TokenAuth = "";
        }

        #endregion
    }
}
