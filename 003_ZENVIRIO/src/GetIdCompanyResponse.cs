/*
 * Returns an outcome flag, a message and an integer company id to COM clients only through
 * IGetIdCompanyResponse, since ClassInterfaceType.None leaves no class interface. The constructor
 * sets all three values, and only code inside this assembly can change them.
 */
#region Using Directives

using System;
using System.Runtime.InteropServices;
using System.Xml.Serialization;

#endregion

namespace ZENVIRIO
{
    [Guid("611e86c5-32d0-49ad-98f2-2827aedd1b86"), ClassInterface(ClassInterfaceType.None), ComVisible(true)]
    public class GetIdCompanyResponse : IGetIdCompanyResponse
    {
        #region Private atribute

        bool _succes;
        string _message;
        int _idcompany;

        #endregion

        #region Constructor

        public GetIdCompanyResponse(bool success,
                                    string message,
                                    int idcompany)
        {
            this._succes = success;
            this._message = message;
            this._idcompany = idcompany;
        }
        #endregion

        #region Public Properties
        public bool Success
        {
            get { return _succes; }
            internal set { _succes = value; }
        }

        public string Message
        {
            get { return _message; }
            internal set { _message = value; }
        }

        /// <summary>
        /// A plain int, so it can never be null; the value given to the constructor comes back
        /// unchanged.
        /// </summary>
        public int IdCompany
        {
            get { return _idcompany; }
            internal set { _idcompany = value; }
        }
        #endregion
    }
}
