/*
 * Receives the result of a close call as fourteen string properties, each a pass-through over a
 * private field, reachable from COM only through implemented interfaces. No constructor is
 * declared, so the default one leaves every field null until a deserializer or a caller fills it.
 */
using System;
using System.Xml.Serialization;

namespace ZENSAFEN
{
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class WebCloseResponseDTO : _WebCloseResponseDTO
    {
        #region Classi membro
        #endregion

        #region Variabili

        /// <summary>
        /// Blob is also a field of the init request, with the same string type.
        /// </summary>
        private string _Blob;
        public string Blob
        {
            get { return _Blob; }
            set { _Blob = value; }
        }

        /// <summary>
        /// DataOut shares a prefix with the DataOutList, DataOutFormat and DataOutMode fields of
        /// the close request, and this class stores it as a raw string without parsing.
        /// </summary>
        private string _DataOut;
        public string DataOut
        {
            get { return _DataOut; }
            set { _DataOut = value; }
        }

        private string _DtSave;
        public string DtSave
        {
            get { return _DtSave; }
            set { _DtSave = value; }
        }

        private string _Pdf;
        public string Pdf
        {
            get { return _Pdf; }
            set { _Pdf = value; }
        }

        private string _Response;
        public string Response
        {
            get { return _Response; }
            set { _Response = value; }
        }

        private string _ResponseHTML;
        public string ResponseHTML
        {
            get { return _ResponseHTML; }
            set { _ResponseHTML = value; }
        }

        private string _ServiceError;
        public string ServiceError
        {
            get { return _ServiceError; }
            set { _ServiceError = value; }
        }

        /// <summary>
        /// ServiceState is a string here, while the status and init responses declare it as int, so
        /// code that compares states across responses must convert one form to the other.
        /// </summary>
        private string _ServiceState;
        public string ServiceState
        {
            get { return _ServiceState; }
            set { _ServiceState = value; }
        }

        private string _SheetList;
        public string SheetList
        {
            get { return _SheetList; }
            set { _SheetList = value; }
        }

        private string _State;
        public string State
        {
            get { return _State; }
            set { _State = value; }
        }

        private string _Tele;
        public string Tele
        {
            get { return _Tele; }
            set { _Tele = value; }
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

        #endregion

        #region Metodi e Funzioni
        #endregion
    }
}
