/*
 * Collects AnticipoNotifica items for COM clients, which add them one by one and read them through
 * a non-generic IEnumerable.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Web;
using System.Runtime.InteropServices;

namespace ZENVIRIO
{
    [ComVisible(true)]    
    [Guid("2b38f89c-ec3e-43b6-bc55-4ee863eb9719")]
    [ClassInterface(ClassInterfaceType.None)]
    public class NotificaAnticipiRequest : INotificaAnticipiRequest
    {
        private List<AnticipoNotifica> _notifica_anticipi;

        public NotificaAnticipiRequest()
        {
            _notifica_anticipi = new List<AnticipoNotifica>();
        }

        /// <summary>
        /// Keeps the caller's list rather than a copy, so later changes on either side are shared;
        /// a null list makes AddNotificaAnticipo fail.
        /// </summary>
        public NotificaAnticipiRequest(List<AnticipoNotifica> notifica_anticipi)
        {
            _notifica_anticipi = notifica_anticipi;
        }

        public void AddNotificaAnticipo(AnticipoNotifica e)
        {
            _notifica_anticipi.Add(e);
        }

        public IEnumerable NotificaAnticipi
        {
            get { return _notifica_anticipi; }
        }

    }
}
