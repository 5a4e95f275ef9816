/*
 * Dual COM contract that NotaSpeseClient implements, together with two response interfaces it
 * returns. Initialize must run first, because it creates the API client and stores the login token
 * that every other method sends. Each query or notification returns a response object with
 * Success, Message and data rather than throwing. Called before Initialize, a method fails inside
 * its try on the null client and returns Success false with the exception text.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using System.Security.Cryptography.X509Certificates;


namespace ZENVIRIO
{
    [ComVisible(true)]
    [Guid("ac4b66f5-a15c-4e2e-9f03-0d66e258e09c")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface INotaSpeseClient
    {
        [DispId(1)]
        IInitializationResponse Initialize(string endpoint, string polyedrousername, string polyedrouserpwd, int polyedrocompany);
        [DispId(2)]
        ICausaliSpesaResponse RichiestaCausaliSpese(int company);
        [DispId(3)]
        ICollaboratoriResponse RichiestaCollaboratori(int idcompany);
        [DispId(4)]
        IAnticipiResponse RichiestaAnticipiCollaboratore(int idcompany, int idcollaboratore);
        [DispId(5)]
        INotificaAnticipiResponse NotificaAnticipi(int idcompany, NotificaAnticipiRequest req);
        [DispId(6)]
        IProgettiResponse RichiestaProgetti(int idcompany);
        /// <summary>
        /// The implementation parses da_data and a_data with DateTime.Parse under the current
        /// culture, and a string that does not parse yields Success false.
        /// </summary>
        [DispId(7)]
        INotaSpeseResponse RichiestaNotaSpeseCollaboratore(int idcompany, int id_collaboratore, string da_data, string a_data);
        [DispId(8)]
        INotificaNotaSpeseResponse NotificaNotaSpese(int idcompany, NotificaNotaSpeseRequest req);
        [DispId(9)]
        ICollaboratoriResponse RichiestaCollaboratore(int idcompany, int idcollaboratore);
        [DispId(10)]
        IAnticipiResponse RichiestaAnticipi(int idcompany);
        [DispId(11)]
        INotaSpeseResponse RichiestaNotaSpese(int idcompany, string da_data, string a_data);
        /// <summary>
        /// The implementation of this member always returns Success false and points callers to
        /// Initialize.
        /// </summary>
        [DispId(12)]
        IInitializationResponse InitializeFromDBConfig(string connectionString);
        /// <summary>
        /// Returns the id the service gives for company_cod. A value of zero or below counts as
        /// failure, and IdCompany is then 0.
        /// </summary>
        [DispId(13)]
        IGetIdCompanyResponse GetCompanyIdFromCompanyCod(int company_cod);
    }





    [ComVisible(true)]
    [Guid("4a2d203b-3b7d-470d-a78a-f1749a1a6918")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface ICausaliSpesaResponse
    {
        [DispId(1)]
        bool Success { get; }
        [DispId(2)]
        string Message { get; }
        [DispId(3)]
        IEnumerable CausaliSpesa { get; }
    }

    [ComVisible(true)]
    [Guid("346004e4-c305-42f0-a4c3-2ca47e766280")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IGetIdCompanyResponse
    {
        [DispId(1)]
        bool Success { get; }
        [DispId(2)]
        string Message { get; }
        [DispId(3)]
        int IdCompany { get; }
    }
}
