/// <summary>
/// Holds id, securityToken, appName and agyoId strings; each starts null.
/// </summary>
public class AuthObject
{
    public string id { get; set; }
    public string securityToken { get; set; }
    public string appName { get; set; }
    public string agyoId { get; set; }
}
