using System.Collections.Specialized;
using CYNOTEC.Framework.Config.Alerts.Service;

namespace CYNOTEC.Framework.DataStore
{
    /// <summary>
    /// The base of data stores. The code that creates a store fills its named settings, such as
    /// "Path", before it hands it entries or alerts.
    /// </summary>
    public abstract class BaseDataStore
    {
        private NameValueCollection dataStore = new NameValueCollection();

        public NameValueCollection DataStore
        {
            get
            {
                return this.dataStore;
            }
        }

        /// <summary>Keeps the given entries in the store.</summary>
        public abstract void CacheEntries(EntryData entryData);

        /// <summary>Returns the stored entries that the alert's filter selects.</summary>
        public abstract EntryData FilterEntries(Alert alert);
    }
}
