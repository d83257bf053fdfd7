using System;

namespace CYNOTEC.Framework.Config.Alerts.Service
{
    /// <summary>
    /// An alert whose filter selects entries. In the filter, @LastAlerted stands for LastSent.
    /// </summary>
    public class Alert
    {
        private Filter filter = new Filter();

        private DateTime lastSent;

        public Filter Filter
        {
            get
            {
                return this.filter;
            }
        }

        public DateTime LastSent
        {
            get
            {
                return this.lastSent;
            }
            set
            {
                this.lastSent = value;
            }
        }
    }

    /// <summary>The filter of an alert: a DataTable.Select expression over EntryData's columns.</summary>
    public class Filter
    {
        private string content;

        public string Content
        {
            get
            {
                return this.content;
            }
            set
            {
                this.content = value;
            }
        }
    }
}
