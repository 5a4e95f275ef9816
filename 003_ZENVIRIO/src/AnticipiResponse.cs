/*
 * Carries an outcome flag, a message and a list of Anticipo items to COM clients. Those clients
 * reach it only through IAnticipiResponse, because ClassInterfaceType.None suppresses a generated
 * class interface. Code in this assembly may rewrite each value afterwards through the internal
 * setters.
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
    [Guid("044c1215-7584-41f2-b5fd-04394094ad90"), ClassInterface(ClassInterfaceType.None), ComVisible(true)]
    public class AnticipiResponse : IAnticipiResponse
    {
        #region Private atribute

        bool _succes;
        string _message;
        List<Anticipo> _anticipi;

        #endregion

        #region Constructor

        public AnticipiResponse(bool success,
                                string message,
                                List<Anticipo> anticipi)
        {
            this._succes = success;
            this._message = message;
            this._anticipi = anticipi;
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

        public System.Collections.IEnumerable Anticipi
        {
            get { return _anticipi; }
            // Copies any enumerable into a new list and keeps null as null. An element that is not
            // an Anticipo makes Cast throw inside ToList, so the old list stays in place.
            internal set { _anticipi = value == null ? null : value.Cast<Anticipo>().ToList(); }
        }

        #endregion
    }
}
