/*
 * Holds an outcome flag, a message and a list of CausaleSpesa items for COM clients. Those clients
 * see it only through ICausaliSpesaResponse, since ClassInterfaceType.None leaves no class
 * interface. The internal setters let only this assembly change the values after construction.
 */
#region Using Directives

using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;
using System.Xml.Serialization;

#endregion

namespace ZENVIRIO
{
    [Guid("1049598c-cb7a-42bb-b1c1-11afe0dba413"), ClassInterface(ClassInterfaceType.None), ComVisible(true)]
    public class CausaliSpesaResponse : ICausaliSpesaResponse
    {
        #region Private atribute

        bool _succes;
        string _message;
        /// <summary>
        /// Stores the caller's list itself, not a copy, so later changes to that list show through
        /// CausaliSpesa.
        /// </summary>
        List<CausaleSpesa> _causali;

        #endregion

        #region Constructor

        public CausaliSpesaResponse(bool success,
                                    string message,
                                    List<CausaleSpesa> causali)
        {
            this._succes = success;
            this._message = message;
            this._causali = causali;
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

        public System.Collections.IEnumerable CausaliSpesa
        {
            get { return _causali; }
            // A null value stays null rather than becoming an empty list.
            internal set { _causali = value == null ? null : value.Cast<CausaleSpesa>().ToList(); }
        }

        #endregion
    }
}
