using System.Xml.Serialization;

namespace ZENSAFEN
{
    /// <summary>
    /// COM callers see only what _CheckContractResponseDTO declares.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class CheckContractResponseDTO : _CheckContractResponseDTO
    {
        #region Variabili

        private string _status;
        public string status
        {
            get { return _status; }
            set { _status = value; }
        }

        #endregion
    }
}
