using System.Xml.Serialization;

namespace ZENSAFEN
{
    /// <summary>
    /// COM callers see only what _CheckContractRequestDTO declares.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class CheckContractRequestDTO : _CheckContractRequestDTO
    {
        #region Variabili

        private string _key;
        public string key
        {
            get { return _key; }
            set { _key = value; }
        }

        #endregion
    }
}
