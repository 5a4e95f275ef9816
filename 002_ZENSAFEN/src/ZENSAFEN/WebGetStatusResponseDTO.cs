/*
 * Receives status results as pass-through properties over private fields, reachable from COM only
 * through implemented interfaces. With no constructor declared, the strings and Dialog start null
 * and ServiceState starts at 0, and that 0 cannot be told apart from a state actually returned as
 * 0.
 */
using System.Xml.Serialization;

namespace ZENSAFEN
{
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class WebGetStatusResponseDTO : _WebGetStatusResponseDTO
    {
        #region Classi membro
        #endregion

        #region Variabili
        /// <summary>
        /// Dialog is typed object, so any value fits and readers must test its runtime type. The
        /// init response declares Dialog as string[] instead.
        /// </summary>
        private object _Dialog;
        public object Dialog
        {
            get { return _Dialog; }
            set { _Dialog = value; }
        }

        private string _DtSave;
        public string DtSave
        {
            get { return _DtSave; }
            set { _DtSave = value; }
        }

        private string _ServiceError;
        public string ServiceError
        {
            get { return _ServiceError; }
            set { _ServiceError = value; }
        }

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

        /// <summary>
        /// Mail and Url are plain strings with no format checks in this class.
        /// </summary>
        private string _Mail;
        public string Mail
        {
            get { return _Mail; }
            set { _Mail = value; }
        }

        private string _Url;
        public string Url
        {
            get { return _Url; }
            set { _Url = value; }
        }

        #endregion

        #region Metodi e Funzioni
        #endregion
    }
}
