using System;
using CYNOTEC.Framework;
using CYNOTEC.Framework.Config.Alerts.Service;

namespace CYNOTEC.Example
{
    /// <summary>
    /// Stands in for the host that loads data stores: creates the Xml store, sets its Path, hands it
    /// the entries and an alert, and writes out the entries that come back.
    /// </summary>
    public static class Program
    {
        public static int Main(string[] args)
        {
            if (args.Length < 4)
            {
                Console.Error.WriteLine("usage: dotnet run --project example -- STORE.xml ENTRIES.xml FILTER LASTSENT [FORMAT]");
                return 1;
            }

            EntryData entries = new EntryData();
            entries.ReadXml(args[1]);

            CYNOTEC.DataStores.Xml store = new CYNOTEC.DataStores.Xml();
            store.DataStore["Path"] = args[0];
            store.CacheEntries(entries);

            Alert alert = new Alert();
            alert.Filter.Content = args[2];
            alert.LastSent = DateTime.Parse(args[3]);

            string format = "{0:" + (args.Length > 4 ? args[4] : "g") + "}";
            foreach (EntryData.EntriesRow row in store.FilterEntries(alert).Entries)
            {
                Console.WriteLine(string.Join("\t", string.Format(new FormatProvider(), format, row._Date), row.Path, row.Version, row.Action, row.IsUserNull() ? "" : row.User));
            }
            return 0;
        }
    }
}
