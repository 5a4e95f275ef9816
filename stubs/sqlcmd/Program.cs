// Stand-in for SQL Server's sqlcmd, as the upgrade wizard starts it:
//   sqlcmd -S server -U login -P password -d database -l timeout -i script /o output -m level
// (or -o output). It sends the script to the server batch by batch (split at GO lines) and
// writes the server's messages, the rows of queries and the row counts to the output file
// (standard output without one). It exits with 1 when it cannot log in.
using System;
using System.Data.SqlClient;
using System.IO;
using System.Text.RegularExpressions;

class Program
{
    static int Main(string[] args)
    {
        string server = "", user = "", password = "", database = "", input = null, output = null, timeout = "30";
        for (int i = 0; i + 1 < args.Length; i++)
        {
            switch (args[i])
            {
                case "-S": server = args[++i]; break;
                case "-U": user = args[++i]; break;
                case "-P": password = args[++i]; break;
                case "-d": database = args[++i]; break;
                case "-l": timeout = args[++i]; break;
                case "-i": input = args[++i]; break;
                case "-o": case "/o": output = args[++i]; break;
            }
        }
        TextWriter log = output == null ? Console.Out : new StreamWriter(output, false);
        try
        {
            var builder = new SqlConnectionStringBuilder { DataSource = server, UserID = user, Password = password, InitialCatalog = database, ConnectTimeout = int.Parse(timeout), Pooling = false };
            using (var conn = new SqlConnection(builder.ConnectionString))
            {
                conn.InfoMessage += (s, e) => { foreach (SqlError m in e.Errors) log.WriteLine(m.Message); };
                try
                {
                    conn.Open();
                }
                catch (SqlException e)
                {
                    log.WriteLine("Sqlcmd: Error: " + e.Message);
                    return 1;
                }
                string script = input == null ? Console.In.ReadToEnd() : File.ReadAllText(input);
                foreach (string batch in Regex.Split(script, @"^\s*GO\s*$", RegexOptions.Multiline | RegexOptions.IgnoreCase))
                {
                    if (batch.Trim() == "") continue;
                    Run(conn, batch, log);
                }
            }
            return 0;
        }
        finally
        {
            log.Flush();
            if (output != null) log.Close();
        }
    }

    static void Run(SqlConnection conn, string batch, TextWriter log)
    {
        try
        {
            using (var cmd = new SqlCommand(batch, conn))
            {
                cmd.StatementCompleted += (s, e) => log.WriteLine("(" + e.RecordCount + " rows affected)");
                using (var reader = cmd.ExecuteReader())
                {
                    do
                    {
                        if (reader.FieldCount == 0) continue;
                        var names = new string[reader.FieldCount];
                        for (int i = 0; i < names.Length; i++) names[i] = reader.GetName(i);
                        log.WriteLine(string.Join(" ", names));
                        while (reader.Read())
                        {
                            var values = new string[reader.FieldCount];
                            for (int i = 0; i < values.Length; i++) values[i] = reader.IsDBNull(i) ? "NULL" : reader.GetValue(i).ToString();
                            log.WriteLine(string.Join(" ", values));
                        }
                    } while (reader.NextResult());
                }
            }
        }
        catch (SqlException e)
        {
            foreach (SqlError err in e.Errors)
                log.WriteLine("Msg " + err.Number + ", Level " + err.Class + ", State " + err.State + ", Server " + err.Server + ", Line " + err.LineNumber + Environment.NewLine + err.Message);
        }
    }
}
