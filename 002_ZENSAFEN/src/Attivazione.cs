/*
 * Plain data shapes with public auto-properties: an Attivazione holds an owner and one Package,
 * and each Package holds flags, text fields and a list of Constraints, each with a limit.
 */
using System.Collections.Generic;

public class Attivazione
{
    public string owner { get; set; }
    public Package package { get; set; }
}

public class Package
{
    public bool autoRenewal { get; set; }
    public List<Constraints> constraints { get; set; }
    public string expiryDate { get; set; }
    public string family { get; set; }
    public string name { get; set; }
    public bool newYearRenewal { get; set; }
    public string type { get; set; }
}

public class Constraints
{
    public bool absolute { get; set; }
    public int limit { get; set; }
    public string type { get; set; }
}
