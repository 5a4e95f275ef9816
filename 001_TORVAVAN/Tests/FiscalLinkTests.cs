using System;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading.Tasks;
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
    public void LoginGoesThroughTheProxyOfProxyConfig()
    {
        string file = Path.Combine(Path.GetDirectoryName(typeof(CGCLS_FISCLINKWS).Assembly.Location), "ProxyConfig.xml");
        string pwd = Convert.ToBase64String(Encoding.UTF8.GetBytes(new PasswordStorage().XORDecrypt("proxypwd")));
        var proxy = new TcpListener(IPAddress.Loopback, 0);
        proxy.Start();
        string requestLine = null;
        Task.Run(() =>
        {
            using (var c = proxy.AcceptTcpClient())
            {
                var stream = c.GetStream();
                var reader = new StreamReader(stream, Encoding.ASCII);
                requestLine = reader.ReadLine();
                while (!string.IsNullOrEmpty(reader.ReadLine())) { }
                byte[] reply = Encoding.ASCII.GetBytes("HTTP/1.1 502 Bad Gateway\r\nContent-Length: 0\r\nConnection: close\r\n\r\n");
                stream.Write(reply, 0, reply.Length);
            }
        });
        // Mono never proxies a loopback target: the endpoints name 0.0.0.0, which only the proxy sees.
        var ws = new CGCLS_FISCLINKWS { Username = User, Password = Pwd, Endpoint_login = "http://0.0.0.0:9", Endpoint_regV3 = "http://0.0.0.0:9", Endpoint_FisclinkWS = "http://0.0.0.0:9" };
        try
        {
            File.WriteAllText(file, "<proxyconfig><type>CURLPROXY_HTTP</type><url>http://127.0.0.1</url><port>" + ((IPEndPoint)proxy.LocalEndpoint).Port + "</port><user>proxyuser</user><pwd>" + pwd + "</pwd></proxyconfig>");
            Assert.Equal("Si è verificato un errore, i parametri utilizzati non sono corretti ", Login(ws, TaxId, new LoginResponseDTO()));
            Assert.Equal("POST http://0.0.0.0:9/v2/nonces HTTP/1.1", requestLine);

            File.WriteAllText(file, "<proxyconfig><type>CURLPROXY_HTTP</type><url>http://127.0.0.1</url></proxyconfig>");
            Assert.NotEqual("", Login(Client(), TaxId, new LoginResponseDTO()));
        }
        finally
        {
            proxy.Stop();
            File.Delete(file);
        }
    }
}
