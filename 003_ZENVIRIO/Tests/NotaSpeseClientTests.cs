using System.Collections.Generic;
using System.Linq;
using ZENVIRIO;
using Xunit;

public class NotaSpeseClientTests : IClassFixture<StandIn>
{
    private readonly StandIn web;

    public NotaSpeseClientTests(StandIn web) { this.web = web; }

    private NotaSpeseClient Client()
    {
        var client = new NotaSpeseClient();
        Assert.True(client.Initialize(web.Url, "admin", "Polyedro.1", 101).Success);
        return client;
    }

    [Fact]
    public void InitializeChecksCredentials()
    {
        var r = new NotaSpeseClient().Initialize(web.Url, "admin", "sbagliata", 101);
        Assert.False(r.Success);
        Assert.StartsWith("Initialization failed: ", r.Message);
    }

    [Fact]
    public void RichiesteGiveTheCompanyItems()
    {
        var client = Client();
        Assert.Equal(new[] { 1, 2 }, client.RichiestaCausaliSpese(101).CausaliSpesa.Cast<CausaleSpesa>().Select(c => c.IdCausale));
        Assert.Equal(new[] { 3 }, client.RichiestaCausaliSpese(202).CausaliSpesa.Cast<CausaleSpesa>().Select(c => c.IdCausale));
        Assert.Equal(new[] { 11, 12 }, client.RichiestaCollaboratori(101).Collaboratori.Cast<Collaboratore>().Select(c => c.IdCollaboratore));
        Assert.Equal("Bianchi Anna", client.RichiestaCollaboratore(101, 12).Collaboratori.Cast<Collaboratore>().Single().DenominazioneEstesa);
        Assert.Equal(new[] { 501, 502 }, client.RichiestaAnticipi(101).Anticipi.Cast<Anticipo>().Select(c => c.IdAnticipo));
        Assert.Equal(new[] { 502 }, client.RichiestaAnticipiCollaboratore(101, 12).Anticipi.Cast<Anticipo>().Select(c => c.IdAnticipo));
        Assert.Equal("P001", client.RichiestaProgetti(101).Progetti.Cast<Progetto>().Single().CodiceProgetto);

        var unknown = client.RichiestaCausaliSpese(999);
        Assert.False(unknown.Success);
        Assert.Equal("Azienda non trovata", unknown.Message);
    }

    [Fact]
    public void NotaSpeseByDateRange()
    {
        var client = Client();
        Assert.Equal(new[] { 9001, 9002 }, client.RichiestaNotaSpese(101, "2024-03-01", "2024-04-30").NoteSpese.Cast<NotaSpese>().Select(n => n.IdSpesa));
        Assert.Equal(new[] { 9001, 9003 }, client.RichiestaNotaSpeseCollaboratore(101, 11, "2024-01-01", "2024-12-31").NoteSpese.Cast<NotaSpese>().Select(n => n.IdSpesa));
        Assert.False(client.RichiestaNotaSpese(101, "non una data", "2024-12-31").Success);
    }

    [Fact]
    public void NotificheSplitKnownAndUnknownIds()
    {
        var client = Client();
        var anticipi = client.NotificaAnticipi(101, new NotificaAnticipiRequest(new List<AnticipoNotifica> {
            new AnticipoNotifica { IdAnticipo = 501, Esito = 1 }, new AnticipoNotifica { IdAnticipo = 999, Esito = 2 } }));
        Assert.Equal(new int?[] { 501 }, anticipi.Results.Cast<int?>());
        Assert.Equal(999, anticipi.Errors.Cast<NotificaAnticipoError>().Single().IdAnticipo);

        var spese = client.NotificaNotaSpese(101, new NotificaNotaSpeseRequest(new List<NotaSpeseNotifica> {
            new NotaSpeseNotifica { IdSpesa = 8888, Esito = 2 }, new NotaSpeseNotifica { IdSpesa = 9002, Esito = 1 } }));
        Assert.Equal(new int?[] { 9002 }, spese.Results.Cast<int?>());
        Assert.Equal(8888, spese.Errors.Cast<NotificaNotaSpeseError>().Single().IdSpesa);
    }

    [Fact]
    public void CompanyIdFromCode()
    {
        var client = Client();
        Assert.Equal(101, client.GetCompanyIdFromCompanyCod(1).IdCompany);
        var missing = client.GetCompanyIdFromCompanyCod(77);
        Assert.False(missing.Success);
        Assert.Equal(0, missing.IdCompany);
    }

    [Fact]
    public void CallBeforeInitializeFails()
    {
        var r = new NotaSpeseClient().RichiestaProgetti(101);
        Assert.False(r.Success);
        Assert.False(string.IsNullOrEmpty(r.Message));
    }
}
