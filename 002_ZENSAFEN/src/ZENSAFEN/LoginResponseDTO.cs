/*
 * Holds login response values as private fields behind pass-through properties. Because no class
 * interface is generated, COM clients see them only through interfaces the class implements.
 */
using System.Xml.Serialization;


namespace ZENSAFEN
{
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public partial class LoginResponseDTO : _LoginResponseDTO
    {
        #region Classi membro
        #endregion

        #region Variabili

        private string _accessToken;
        public string accessToken
        {
            get { return _accessToken; }
            set { _accessToken = value; }
        }

        private string _refreshToken;
        public string refreshToken
        {
            get { return _refreshToken; }
            set { _refreshToken = value; }
        }

        private string _token;
        public string token
        {
            get { return _token; }
            set { _token = value; }
        }

        private string _agyoId;
        public string agyoId
        {
            get { return _agyoId; }
            set { _agyoId = value; }
        }

        /// <summary>
        /// This defaults to false, and the constructor does not touch it, so it stays false until
        /// assigned.
        /// </summary>
        private bool _attivazioneServizio;
        public bool attivazioneServizio
        {
            get { return _attivazioneServizio; }
            set { _attivazioneServizio = value; }
        }

        #endregion

        #region Metodi e Funzioni

        /// <summary>
        /// The constructor is empty, so unlike in the request DTOs the strings here start as null,
        /// and readers must test for null rather than for an empty string.
        /// </summary>
        public LoginResponseDTO()
        {
           
        }

        #endregion
    }
}
