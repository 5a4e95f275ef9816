/*
 * Receives the result of an init call as pass-through properties over private fields, reachable
 * from COM only through implemented interfaces. With no constructor declared, the Dialog array and
 * every string start null and ServiceState starts at 0. Its IDDich and SHA share names and types
 * with fields of the status, close and kill requests.
 */
using System;
using System.Xml.Serialization;

namespace ZENSAFEN

{
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class WebInitResponseDTO : _WebInitResponseDTO
    {
        #region Classi membro
        #endregion

        #region Variabili

        /// <summary>
        /// Dialog is a string array here but a plain object on the status response. An unassigned
        /// array is null, not empty, so check it before iterating.
        /// </summary>
        private string[] _Dialog;
        public string[] Dialog
        {
            get { return _Dialog; }
            set { _Dialog = value; }
        }

        private string _WebKill;
        public string WebKill
        {
            get { return _WebKill; }
            set { _WebKill = value; }
        }

        private string _DtSave;
        public string DtSave
        {
            get { return _DtSave; }
            set { _DtSave = value; }
        }

        /// <summary>
        /// Expires is kept as a string, and no date parsing happens in this class.
        /// </summary>
        private string _Expires;
        public string Expires
        {
            get { return _Expires; }
            set { _Expires = value; }
        }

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

        private string _ServiceError;
        public string ServiceError
        {
            get { return _ServiceError; }
            set { _ServiceError = value; }
        }

        /// <summary>
        /// This is int here, matching the status response but not the close response, which stores
        /// ServiceState as a string.
        /// </summary>
        private int _ServiceState;
        public int ServiceState
        {
            get { return _ServiceState; }
            set { _ServiceState = value; }
        }

        private string _State;
        public string State
        {
            get { return _State; }
            set { _State = value; }
        }

        private string _UsrSave;
        public string UsrSave
        {
            get { return _UsrSave; }
            set { _UsrSave = value; }
        }

        private string _Version;
        public string Version
        {
            get { return _Version; }
            set { _Version = value; }
        }

        private string _VersionService;
        public string VersionService
        {
            get { return _VersionService; }
            set { _VersionService = value; }
        }

        private string _WebUrl;
        public string WebUrl
        {
            get { return _WebUrl; }
            set { _WebUrl = value; }
        }

        #endregion

        #region Metodi e Funzioni
        #endregion
    }
}
