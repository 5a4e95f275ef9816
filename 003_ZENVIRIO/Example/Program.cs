// Plays the COM host's part for NotaSpeseClient:
//   ZENVIRIO.Example.exe endpoint user password company call args...
// calls: causali C | collaboratori C [staff] | anticipi C [staff] | notificaanticipi C id:esito...
//        progetti C | notaspese C from to [staff] | notificanotaspese C id:esito... | companyid cod
using System;
using System.Collections;
using System.Linq;
using ZENVIRIO;

class Program
{
    static void Print(bool success, string message, params IEnumerable[] lists)
    {
        Console.WriteLine("Success={0} Message={1}", success, message);
        foreach (var list in lists.Where(l => l != null))
            foreach (var item in list)
                Console.WriteLine("  " + (item is int? ? "Id=" + item : string.Join(" ", item.GetType().GetProperties().Select(p => p.Name + "=" + p.GetValue(item, null)))));
    }

    static int Main(string[] args)
    {
        if (args.Length < 5) { Console.WriteLine("usage: endpoint user password company call args..."); return 2; }
        var client = new NotaSpeseClient();
        var init = client.Initialize(args[0], args[1], args[2], int.Parse(args[3]));
        Print(init.Success, init.Message);
        if (!init.Success) return 1;
        int company = args.Length > 5 ? int.Parse(args[5]) : 0;
        switch (args[4])
        {
            case "causali": { var r = client.RichiestaCausaliSpese(company); Print(r.Success, r.Message, r.CausaliSpesa); break; }
            case "collaboratori":
                { var r = args.Length > 6 ? client.RichiestaCollaboratore(company, int.Parse(args[6])) : client.RichiestaCollaboratori(company); Print(r.Success, r.Message, r.Collaboratori); break; }
            case "anticipi":
                { var r = args.Length > 6 ? client.RichiestaAnticipiCollaboratore(company, int.Parse(args[6])) : client.RichiestaAnticipi(company); Print(r.Success, r.Message, r.Anticipi); break; }
            case "progetti": { var r = client.RichiestaProgetti(company); Print(r.Success, r.Message, r.Progetti); break; }
            case "notaspese":
                { var r = args.Length > 8 ? client.RichiestaNotaSpeseCollaboratore(company, int.Parse(args[8]), args[6], args[7]) : client.RichiestaNotaSpese(company, args[6], args[7]); Print(r.Success, r.Message, r.NoteSpese); break; }
            case "notificaanticipi":
                {
                    var req = new NotificaAnticipiRequest();
                    foreach (var p in args.Skip(6).Select(x => x.Split(':')))
                        req.AddNotificaAnticipo(new AnticipoNotifica { IdAnticipo = int.Parse(p[0]), Esito = int.Parse(p[1]) });
                    var r = client.NotificaAnticipi(company, req); Print(r.Success, r.Message, r.Results, r.Errors); break;
                }
            case "notificanotaspese":
                {
                    var req = new NotificaNotaSpeseRequest();
                    foreach (var p in args.Skip(6).Select(x => x.Split(':')))
                        req.AddNotificaNotaSpese(new NotaSpeseNotifica { IdSpesa = int.Parse(p[0]), Esito = int.Parse(p[1]) });
                    var r = client.NotificaNotaSpese(company, req); Print(r.Success, r.Message, r.Results, r.Errors); break;
                }
            case "companyid": { var r = client.GetCompanyIdFromCompanyCod(company); Print(r.Success, r.Message); Console.WriteLine("IdCompany=" + r.IdCompany); break; }
            default: Console.WriteLine("unknown call " + args[4]); return 2;
        }
        return 0;
    }
}
