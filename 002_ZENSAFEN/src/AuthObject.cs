/// <summary>
/// These classes sit outside the ZENSAFEN namespace, unlike the DTO classes.
/// </summary>
public class NonceObject
{
    public string nonce { get; set; }
}

/// <summary>
/// Unlike LoginResponseDTO, this type carries no constructor, so all three tokens start as null.
/// </summary>
public class TokenObject
{
    public string refreshToken { get; set; }
    public string accessToken { get; set; }
    public string tokenType { get; set; }
}

public class AuthObject
{
    public string id { get; set; }
    public string securityToken { get; set; }
    public string appName { get; set; }
}
