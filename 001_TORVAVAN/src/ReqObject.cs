/// <summary>
/// Pairs idCorrelation with idRequest as plain strings, both null by default.
/// </summary>
public class ReqObject
{
    public string idCorrelation { get; set; }
    public string idRequest { get; set; }
}
