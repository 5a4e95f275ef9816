/*
 * Returns an outcome flag, a message and a list of Collaboratore items to COM clients through
 * ICollaboratoriResponse alone, because ClassInterfaceType.None leaves no class interface. The
 * constructor sets all three values.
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
    [Guid("b2e19728-c20c-4ee8-868c-83cb3ab00536"), ClassInterface(ClassInterfaceType.None), ComVisible(true)]
    public class CollaboratoriResponse : ICollaboratoriResponse
    {
        #region Private atribute

        bool _succes;
        string _message;
        List<Collaboratore> _collaboratori;

        #endregion

        #region Constructor

        public CollaboratoriResponse(bool success,
                                    string message,
                                    List<Collaboratore> collaboratori)
        {
            this._succes = success;
            this._message = message;
            this._collaboratori = collaboratori;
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
        /// The non-generic IEnumerable type lets COM clients enumerate the list. The getter hands
        /// out the stored list itself, while the internal setter builds a new one and throws
        /// InvalidCastException inside ToList on any element that is not a Collaboratore.
        /// </summary>
        public System.Collections.IEnumerable Collaboratori
        {
            get { return _collaboratori; }
            internal set { _collaboratori = value == null ? null : value.Cast<Collaboratore>().ToList(); }
        }

        #endregion
    }
}
