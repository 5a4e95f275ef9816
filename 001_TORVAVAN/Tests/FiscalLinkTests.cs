using System;
using System.IO;
using System.Text;
using TeamSystem.Alyante.Security;
using TORVAVAN;
using Xunit;

public class FiscalLinkTests : IClassFixture<StandIn>
{
    private const string User = "mario.rossi@example.it", Pwd = "Segreta.1", TaxId = "01234567890";
    private readonly StandIn web;

    public FiscalLinkTests(StandIn web) { this.web = web; }

    private CGCLS_FISCLINKWS Client(string pwd = Pwd)
    {
        return new CGCLS_FISCLINKWS { Username = User, Password = pwd, Endpoint_login = web.Url, Endpoint_regV3 = web.Url, Endpoint_FisclinkWS = web.Url };
    }

    private static string Login(CGCLS_FISCLINKWS ws, string taxId, LoginResponseDTO resp)
    {
        var req = new LoginRequestDTO { aziendaId = taxId };
        string error = "";
        ws.Login(ref req, ref resp, ref error);
        return error;
    }

    [Fact]
    public void LoginFillsTokensAndAgyoId()
    {
        var resp = new LoginResponseDTO();
        Assert.Equal("", Login(Client(), TaxId, resp));
        Assert.False(string.IsNullOrEmpty(resp.token));
        Assert.False(string.IsNullOrEmpty(resp.accessToken));
        Assert.False(string.IsNullOrEmpty(resp.refreshToken));
        Assert.Equal("agyo-01234567890", resp.agyoId);
    }

    [Fact]
    public void LoginErrors()
    {
        Assert.Equal("Si è verificato un errore nell'autenticazione", Login(Client("sbagliata"), TaxId, new LoginResponseDTO()));
        Assert.Equal("Errore nel recupero dell'agyoId con i parametri utilizzati", Login(Client(), "11111111111", new LoginResponseDTO()));
    }

    [Fact]
    public void CallerSetAgyoIdSkipsLookup()
    {
        var resp = new LoginResponseDTO { agyoId = "mio-agyo" };
        Assert.Equal("", Login(Client(), "11111111111", resp));
        Assert.Equal("mio-agyo", resp.agyoId);
    }

    [Fact]
    public void UploadThenState()
    {
        var ws = Client();
        Assert.Equal("", Login(ws, TaxId, new LoginResponseDTO()));
        var fc = new FiscalCommunicationDTO
        {
            fileName = "LIPE.xml", fileContent = Convert.ToBase64String(Encoding.UTF8.GetBytes("<x/>")),
            transmitterId = "TX", senderId = "SND", companyFiscalCode = TaxId, signatoryFiscalCode = "RSSMRA80A01H501U", signatoryPin = "1234"
        };
        var up = new FiscalCommunicationUploadResponseDTO();
        ws.FiscalLink_UploadRequest(fc, ref up);
        Assert.False(up.IsError);
        Assert.False(string.IsNullOrEmpty(up.SdiId));

        var st = new FiscalCommunicationStateResponseDTO();
        ws.FiscalLink_CheckStateRequest(up.HubId, ref st);
        Assert.Equal(up.HubId, st.Hubid);
        Assert.Equal("LIPE.xml", st.FileName);
        Assert.Equal(TaxId, st.CodiceFiscale);
        Assert.Equal("TX", st.Transmitter);

        Assert.Throws<Exception>(() => ws.FiscalLink_CheckStateRequest("sconosciuto", ref st));
    }

    [Fact]
    public void UploadBeforeLoginThrows()
    {
        var up = new FiscalCommunicationUploadResponseDTO();
        Assert.Throws<Exception>(() => Client().FiscalLink_UploadRequest(new FiscalCommunicationDTO { fileContent = "eA==" }, ref up));
    }

    [Fact]
    public void ProxyConfigIsRead()
    {
        string file = Path.Combine(Path.GetDirectoryName(typeof(CGCLS_FISCLINKWS).Assembly.Location), "ProxyConfig.xml");
        string pwd = Convert.ToBase64String(Encoding.UTF8.GetBytes(new PasswordStorage().XORDecrypt("proxypwd")));
        try
        {
            File.WriteAllText(file, "<proxyconfig><type>CURLPROXY_HTTP</type><url>http://127.0.0.1</url><port>3128</port><user>proxyuser</user><pwd>" + pwd + "</pwd></proxyconfig>");
            Assert.Equal("", Login(Client(), TaxId, new LoginResponseDTO()));

            File.WriteAllText(file, "<proxyconfig><type>CURLPROXY_HTTP</type><url>http://127.0.0.1</url></proxyconfig>");
            Assert.NotEqual("", Login(Client(), TaxId, new LoginResponseDTO()));
        }
        finally
        {
            File.Delete(file);
        }
    }
}
