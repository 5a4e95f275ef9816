/*
 * Holds six strings: accessToken, refreshToken, token, agyoId, idCorrelation and idRequest,
 * exposed to COM through _LoginResponseDTO. Unlike LoginRequestDTO it has no constructor, so every
 * property reads null until assigned. It also has no FromJson of its own.
 */
using System.Runtime.InteropServices;

namespace TORVAVAN
{
    [ClassInterface(ClassInterfaceType.None)]
    [ComVisible(true)]
    public class LoginResponseDTO : _LoginResponseDTO
    {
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

    }

}
