/*
 * Formats values with a custom rule that shifts a date by a signed number of hours before applying
 * a one-letter standard date format, and defines a typed DataSet holding one "Entries" table of
 * logged records. EntryData builds or restores its table and keeps the tableEntries field pointing
 * at it. That table in turn keeps eight column fields pointing at its own columns. InitVars must
 * run after any step that replaces the table or its columns, such as deserialization, XML reading,
 * cloning or table removal, or the cached fields go stale. EntriesDataTable creates EntriesRow
 * objects, whose typed properties read and write through the cached columns, and re-raises each
 * row event as a typed event carrying an EntriesRowChangeEvent.
 */
using System;
using System.IO;
using System.Xml;
using System.Diagnostics;

namespace CYNOTEC.Framework
{
    /// <summary>
    /// Meant to be passed as the provider to string.Format: the runtime calls GetFormat asking for
    /// an ICustomFormatter, receives this instance, and then calls Format once per placeholder with
    /// that placeholder's format text and argument.
    /// </summary>
    public class FormatProvider : ICustomFormatter, IFormatProvider
    {
        /// <summary>
        /// Chooses one of three paths: an hour-shifted date for a recognised two-character prefix,
        /// the argument's own IFormattable formatting, or plain ToString.
        /// </summary>
        public string Format(string formatting, object arg, IFormatProvider formatProvider)
        {
            // A placeholder with no format part arrives here as null and gets default composite
            // formatting of arg.
            if (formatting == null)
                return string.Format("{0}", arg);

            DateTime date;
            int hours;

            // Check for custom hour offset format strings
            string tmp = formatting.Length >= 2 ? formatting.Substring(0, 2) : formatting;

            // The first two characters must be one of seventeen format letters followed by '+' or
            // '-'. A one-character format string is compared whole and so never matches; it falls
            // through to the IFormattable branch.
            if (tmp == "d+" || tmp == "D+" || tmp == "t+" || tmp == "T+" || tmp == "f+" || tmp == "F+" || tmp == "g+" || tmp == "G+" || tmp == "M+" || tmp == "m+" || tmp == "R+" || tmp == "r+" || tmp == "s+" || tmp == "u+" || tmp == "U+" || tmp == "Y+" || tmp == "y+" || tmp == "d-" || tmp == "D-" || tmp == "t-" || tmp == "T-" || tmp == "f-" || tmp == "F-" || tmp == "g-" || tmp == "G-" || tmp == "M-" || tmp == "m-" || tmp == "R-" || tmp == "r-" || tmp == "s-" || tmp == "u-" || tmp == "U-" || tmp == "Y-" || tmp == "y-")
            {
                // Substring(1) keeps the sign, so "G-3" yields -3 and "t+12" yields 12. A sign
                // with no digits after it, as in "d+", makes Convert.ToInt32 throw
                // FormatException.
                hours = Convert.ToInt32(formatting.Substring(1)); // Get the hours to adjust from the second character
                // arg must convert to DateTime; a string argument is parsed, and an argument of an
                // unconvertible type throws.
                date = Convert.ToDateTime(arg);
                date = date.AddHours(hours);
                // Only the leading letter is used as the standard format, and no provider is
                // passed, so the current culture decides the output. Example: 14:00 with "t+3"
                // becomes 17:00 and is printed as a short time.
                return date.ToString(formatting.Substring(0, 1));
            }
            else if (arg is IFormattable)
                return ((IFormattable)arg).ToString(formatting, formatProvider);
            else
                return arg.ToString();
        }

        /// <summary>
        /// Matches by comparing type name strings and returns this only for ICustomFormatter. Null
        /// for any other request lets the caller fall back to its default formatting services.
        /// </summary>
        public object GetFormat(System.Type formatType)
        {
            if (formatType.ToString() == typeof(ICustomFormatter).ToString())
            {
                return this;
            }
            else
            {
                return null;
            }
        }
    }

    /// <summary>Defines a serializable typed DataSet that represents the logged time, date, full path, version, action, user, event metadata, and comment of each recorded entry.</summary>
    [Serializable(), System.ComponentModel.DesignerCategory("code"), System.ComponentModel.ToolboxItem(true)]
    [DebuggerStepThrough]
    public class EntryData : System.Data.DataSet
    {

        /// <summary>
        /// Cached reference to the "Entries" table. It is null when a deserialized schema had no
        /// such table or after the table is removed, and InitVars refreshes it.
        /// </summary>
        private EntriesDataTable tableEntries;

        /// <summary>
        /// Builds the default schema first, then subscribes SchemaChanged to both collections so
        /// that removing a table refreshes the cached field.
        /// </summary>
        public EntryData()
        {
            InitClass();
            System.ComponentModel.CollectionChangeEventHandler schemaChangedHandler = new System.ComponentModel.CollectionChangeEventHandler(SchemaChanged);
            base.Tables.CollectionChanged += schemaChangedHandler;
            base.Relations.CollectionChanged += schemaChangedHandler;
        }

        /// <summary>
        /// Rebuilds the schema from the "XmlSchema" string when one is stored, and otherwise builds
        /// the default schema. Row data is loaded afterwards, and the change handlers are attached
        /// last, as in the public constructor.
        /// </summary>
        protected EntryData(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
        {
            string strSchema = ((string)(info.GetValue("XmlSchema", typeof(string))));
            if ((strSchema != null))
            {
                System.Data.DataSet ds = new System.Data.DataSet();
                ds.ReadXmlSchema(new XmlTextReader(new System.IO.StringReader(strSchema)));

                // The typed table made here copies only table-level settings, not columns. The
                // Merge with MissingSchemaAction.Add below must supply its columns and
                // constraints. Any other tables in the schema are added by Merge as plain
                // DataTables.
                if ((ds.Tables["Entries"] != null))
                    base.Tables.Add(new EntriesDataTable(ds.Tables["Entries"]));

                this.DataSetName = ds.DataSetName;
                this.Prefix = ds.Prefix;
                this.Namespace = ds.Namespace;
                this.Locale = ds.Locale;
                this.CaseSensitive = ds.CaseSensitive;
                this.EnforceConstraints = ds.EnforceConstraints;
                this.Merge(ds, false, System.Data.MissingSchemaAction.Add);
                // Must follow Merge, because the column lookups in InitVars find nothing until
                // Merge has added the columns.
                this.InitVars();
            }
            else
            {
                // With no stored schema, the same default schema as the public constructor is
                // used.
                this.InitClass();
            }

            // Reads the serialized row data after the schema is in place, so the rows land in the
            // typed table.
            GetSerializationData(info, context);
            System.ComponentModel.CollectionChangeEventHandler schemaChangedHandler = new System.ComponentModel.CollectionChangeEventHandler(SchemaChanged);
            base.Tables.CollectionChanged += schemaChangedHandler;
            base.Relations.CollectionChanged += schemaChangedHandler;

        }

        /// <summary>
        /// Signature shared by the four typed row events of EntriesDataTable.
        /// </summary>
        public delegate void EntriesRowChangeEventHandler(object sender, EntriesRowChangeEvent e);

        /// <summary>
        /// Returns the cached field, so it can be null for the reasons given at tableEntries.
        /// </summary>
        [System.ComponentModel.Browsable(false), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)]
        public EntriesDataTable Entries
        {
            get
            {
                return this.tableEntries;
            }
        }

        /// <summary>
        /// The base clone copies the schema into a new EntryData. InitVars then points the copy's
        /// cached fields at the copy's own table and columns.
        /// </summary>
        public override System.Data.DataSet Clone()
        {
            EntryData cln = ((EntryData)(base.Clone()));
            cln.InitVars();
            return cln;
        }

        /// <summary>
        /// Returning false tells design-time serialization to skip the Tables collection.
        /// </summary>
        protected override bool ShouldSerializeTables()
        {
            return false;
        }

        /// <summary>
        /// Returning false likewise skips the Relations collection.
        /// </summary>
        protected override bool ShouldSerializeRelations()
        {
            return false;
        }

        /// <summary>
        /// Reset discards the current tables before reading. The XML goes into an untyped DataSet
        /// first and is then moved into a typed Entries table in the same order as the
        /// serialization constructor: create the typed table, copy the settings, Merge, then
        /// InitVars.
        /// </summary>
        protected override void ReadXmlSerializable(XmlReader reader)
        {
            this.Reset();
            System.Data.DataSet ds = new System.Data.DataSet();
            ds.ReadXml(reader);
            if ((ds.Tables["Entries"] != null))
                base.Tables.Add(new EntriesDataTable(ds.Tables["Entries"]));
            this.DataSetName = ds.DataSetName;
            this.Prefix = ds.Prefix;
            this.Namespace = ds.Namespace;
            this.Locale = ds.Locale;
            this.CaseSensitive = ds.CaseSensitive;
            this.EnforceConstraints = ds.EnforceConstraints;
            this.Merge(ds, false, System.Data.MissingSchemaAction.Add);
            this.InitVars();
        }

        /// <summary>
        /// Writes the schema into memory and parses it back as an XmlSchema. Resetting Position to
        /// zero is required, or the reader would start at the end of the written data and find
        /// nothing.
        /// </summary>
        protected override System.Xml.Schema.XmlSchema GetSchemaSerializable()
        {
            System.IO.MemoryStream stream = new System.IO.MemoryStream();
            WriteXmlSchema(new XmlTextWriter(stream, null));
            stream.Position = 0;
            return System.Xml.Schema.XmlSchema.Read(new XmlTextReader(stream), null);
        }

        /// <summary>
        /// Looks the table up by name, so it yields null when no "Entries" table exists. Column
        /// binding is skipped in that case.
        /// </summary>
        internal void InitVars()
        {
            this.tableEntries = ((EntriesDataTable)(base.Tables["Entries"]));
            if ((this.tableEntries != null))
                this.tableEntries.InitVars();
        }

        /// <summary>
        /// Default schema: an en-US locale, case-insensitive comparisons, enforced constraints, and
        /// one freshly built Entries table.
        /// </summary>
        private void InitClass()
        {
            this.DataSetName = "EntryData";
            this.Prefix = "";
            this.Namespace = "";
            this.Locale = new System.Globalization.CultureInfo("en-US");
            this.CaseSensitive = false;
            this.EnforceConstraints = true;
            this.tableEntries = new EntriesDataTable();
            base.Tables.Add(this.tableEntries);
        }

        /// <summary>
        /// Returning false keeps the Entries property out of design-time serialization as well.
        /// </summary>
        private bool ShouldSerializeEntries()
        {
            return false;
        }

        /// <summary>
        /// Reacts only to removals. After the Entries table is removed, InitVars sets tableEntries
        /// to null instead of leaving it pointing at a detached table.
        /// </summary>
        private void SchemaChanged(object sender, System.ComponentModel.CollectionChangeEventArgs e)
        {
            if ((e.Action == System.ComponentModel.CollectionChangeAction.Remove))
            {
                this.InitVars();
            }
        }

        /// <summary>Represents the strongly named DataTable class called "Entries".</summary>
        [DebuggerStepThrough]
        public class EntriesDataTable : System.Data.DataTable, System.Collections.IEnumerable
        {

            /// <summary>
            /// Cached column references. InitClass sets them when a table is built from scratch,
            /// and InitVars sets them by name lookup after deserialization or cloning; a missing
            /// column leaves its field null.
            /// </summary>
            private System.Data.DataColumn columnLogged;

            private System.Data.DataColumn column_Date;

            private System.Data.DataColumn columnPath;

            private System.Data.DataColumn columnVersion;

            private System.Data.DataColumn columnAction;

            private System.Data.DataColumn columnUser;

            private System.Data.DataColumn column_Event;

            private System.Data.DataColumn columnComment;

            /// <summary>
            /// Each typed event fires after the matching base DataTable event and only when it has
            /// subscribers.
            /// </summary>
            public event EntriesRowChangeEventHandler EntriesRowChanged;

            public event EntriesRowChangeEventHandler EntriesRowDeleting;

            public event EntriesRowChangeEventHandler EntriesRowDeleted;

            public event EntriesRowChangeEventHandler EntriesRowChanging;

            internal EntriesDataTable() : base("Entries")
            {
                this.InitClass();
            }

            /// <summary>
            /// Copies case sensitivity, locale and namespace only where they differ from the
            /// source's DataSet, so the new table otherwise inherits them from its own DataSet. The
            /// source must belong to a DataSet, since its DataSet is dereferenced. No columns or
            /// rows are copied.
            /// </summary>
            internal EntriesDataTable(System.Data.DataTable table) : base(table.TableName)
            {
                if ((table.CaseSensitive != table.DataSet.CaseSensitive))
                    this.CaseSensitive = table.CaseSensitive;
                if ((table.Locale.ToString() != table.DataSet.Locale.ToString()))
                    this.Locale = table.Locale;
                if ((table.Namespace != table.DataSet.Namespace))
                    this.Namespace = table.Namespace;
                this.Prefix = table.Prefix;
                this.MinimumCapacity = table.MinimumCapacity;
                this.DisplayExpression = table.DisplayExpression;
            }

            /// <summary>
            /// Same value as Rows.Count, hidden from property browsers.
            /// </summary>
            [System.ComponentModel.Browsable(false)]
            public int Count
            {
                get
                {
                    return this.Rows.Count;
                }
            }

            /// <summary>
            /// Internal column accessors that EntriesRow uses to index its values.
            /// </summary>
            internal System.Data.DataColumn LoggedColumn
            {
                get
                {
                    return this.columnLogged;
                }
            }

            internal System.Data.DataColumn _DateColumn
            {
                get
                {
                    return this.column_Date;
                }
            }

            internal System.Data.DataColumn PathColumn
            {
                get
                {
                    return this.columnPath;
                }
            }

            internal System.Data.DataColumn VersionColumn
            {
                get
                {
                    return this.columnVersion;
                }
            }

            internal System.Data.DataColumn ActionColumn
            {
                get
                {
                    return this.columnAction;
                }
            }

            internal System.Data.DataColumn UserColumn
            {
                get
                {
                    return this.columnUser;
                }
            }

            internal System.Data.DataColumn _EventColumn
            {
                get
                {
                    return this.column_Event;
                }
            }

            internal System.Data.DataColumn CommentColumn
            {
                get
                {
                    return this.columnComment;
                }
            }

            /// <summary>
            /// Casts the stored row to EntriesRow. An index outside the row range throws from the
            /// underlying row collection.
            /// </summary>
            public EntriesRow this[int index]
            {
                get
                {
                    return ((EntriesRow)(this.Rows[index]));
                }
            }

            /// <summary>
            /// The row should come from NewEntriesRow on this table. Adding a row that already
            /// belongs to a table is rejected by the row collection.
            /// </summary>
            public void AddEntriesRow(EntriesRow row)
            {
                this.Rows.Add(row);
            }

            /// <summary>
            /// ItemArray is filled positionally, so the argument order must match the column order
            /// created in InitClass: Logged, Date, Path, Version, Action, User, Event, Comment. A
            /// second row with the same Date, Path, Version and Action throws ConstraintException
            /// on Add.
            /// </summary>
            public EntriesRow AddEntriesRow(System.DateTime Logged, System.DateTime _Date, string Path, int Version, string Action, string User, string _Event, string Comment)
            {
                EntriesRow rowEntriesRow = (EntriesRow)(this.NewRow());
                rowEntriesRow.ItemArray = new object[] {
                        Logged,
                        _Date,
                        Path,
                        Version,
                        Action,
                        User,
                        _Event,
                        Comment};
                this.Rows.Add(rowEntriesRow);
                return rowEntriesRow;
            }

            /// <summary>
            /// Rows.Find searches by the primary key set up in InitClass, so the values must be in
            /// key order: Date, Path, Version, Action. It returns null when no row matches.
            /// </summary>
            public EntriesRow FindBy_DatePathVersionAction(System.DateTime _Date, string Path, int Version, string Action)
            {
                return ((EntriesRow)(this.Rows.Find(new object[] {
                            _Date,
                            Path,
                            Version,
                            Action})));
            }

            /// <summary>
            /// Enumerates the raw row collection. Items come back typed as object and must be cast
            /// to EntriesRow.
            /// </summary>
            public System.Collections.IEnumerator GetEnumerator()
            {
                return this.Rows.GetEnumerator();
            }

            /// <summary>
            /// Rebinds the clone's column fields to the clone's own columns rather than keeping
            /// references from the source table.
            /// </summary>
            public override System.Data.DataTable Clone()
            {
                EntriesDataTable cln = (EntriesDataTable)base.Clone();
                cln.InitVars();
                return cln;
            }

            /// <summary>
            /// Lets base operations such as Clone create an EntriesDataTable instead of a plain
            /// DataTable.
            /// </summary>
            protected override System.Data.DataTable CreateInstance()
            {
                return new EntriesDataTable();
            }

            /// <summary>
            /// Binds the fields by column name, so the "Date" and "Event" columns go to column_Date
            /// and column_Event.
            /// </summary>
            internal void InitVars()
            {
                this.columnLogged = base.Columns["Logged"];
                this.column_Date = base.Columns["Date"];
                this.columnPath = base.Columns["Path"];
                this.columnVersion = base.Columns["Version"];
                this.columnAction = base.Columns["Action"];
                this.columnUser = base.Columns["User"];
                this.column_Event = base.Columns["Event"];
                this.columnComment = base.Columns["Comment"];
            }

            /// <summary>
            /// Builds the eight columns with MappingType.Attribute, so each value is written as an
            /// XML attribute of its row element, then adds the key constraint and null rules.
            /// </summary>
            private void InitClass()
            {
                this.columnLogged = new System.Data.DataColumn("Logged", typeof(System.DateTime), null, System.Data.MappingType.Attribute);
                base.Columns.Add(this.columnLogged);
                this.column_Date = new System.Data.DataColumn("Date", typeof(System.DateTime), null, System.Data.MappingType.Attribute);
                base.Columns.Add(this.column_Date);
                this.columnPath = new System.Data.DataColumn("Path", typeof(string), null, System.Data.MappingType.Attribute);
                base.Columns.Add(this.columnPath);
                this.columnVersion = new System.Data.DataColumn("Version", typeof(int), null, System.Data.MappingType.Attribute);
                base.Columns.Add(this.columnVersion);
                this.columnAction = new System.Data.DataColumn("Action", typeof(string), null, System.Data.MappingType.Attribute);
                base.Columns.Add(this.columnAction);
                this.columnUser = new System.Data.DataColumn("User", typeof(string), null, System.Data.MappingType.Attribute);
                base.Columns.Add(this.columnUser);
                this.column_Event = new System.Data.DataColumn("Event", typeof(string), null, System.Data.MappingType.Attribute);
                base.Columns.Add(this.column_Event);
                this.columnComment = new System.Data.DataColumn("Comment", typeof(string), null, System.Data.MappingType.Attribute);
                base.Columns.Add(this.columnComment);
                // The final true makes this four-column unique constraint the table's primary key,
                // which FindBy_DatePathVersionAction depends on. While EnforceConstraints is true,
                // a duplicate key tuple throws ConstraintException.
                this.Constraints.Add(new System.Data.UniqueConstraint("EntryDataKey", new System.Data.DataColumn[] {
                                this.column_Date,
                                this.columnPath,
                                this.columnVersion,
                                this.columnAction}, true));
                this.columnLogged.Namespace = "";
                // The four key columns reject DBNull. Logged, User, Event and Comment accept it,
                // which is why only those four have Is/Set Null helpers on EntriesRow.
                this.column_Date.AllowDBNull = false;
                this.column_Date.Namespace = "";
                this.columnPath.AllowDBNull = false;
                this.columnPath.Namespace = "";
                this.columnVersion.AllowDBNull = false;
                this.columnVersion.Namespace = "";
                this.columnAction.AllowDBNull = false;
                this.columnAction.Namespace = "";
                this.columnUser.Namespace = "";
                this.column_Event.Namespace = "";
                this.columnComment.Namespace = "";
            }

            /// <summary>
            /// The new row stays detached until it is passed to AddEntriesRow.
            /// </summary>
            public EntriesRow NewEntriesRow()
            {
                return (EntriesRow)(this.NewRow());
            }

            /// <summary>
            /// Makes every row created by NewRow an EntriesRow, which the casts throughout this
            /// class rely on.
            /// </summary>
            protected override System.Data.DataRow NewRowFromBuilder(System.Data.DataRowBuilder builder)
            {
                return new EntriesRow(builder);
            }

            protected override System.Type GetRowType()
            {
                return typeof(EntriesRow);
            }

            /// <summary>
            /// Calls the base handler first, so generic RowChanged subscribers run before typed
            /// ones. The row in e is cast to EntriesRow for the typed arguments.
            /// </summary>
            protected override void OnRowChanged(System.Data.DataRowChangeEventArgs e)
            {
                base.OnRowChanged(e);
                if ((this.EntriesRowChanged != null))
                {
                    this.EntriesRowChanged(this, new EntriesRowChangeEvent(((EntriesRow)(e.Row)), e.Action));
                }
            }

            protected override void OnRowChanging(System.Data.DataRowChangeEventArgs e)
            {
                base.OnRowChanging(e);
                if ((this.EntriesRowChanging != null))
                {
                    this.EntriesRowChanging(this, new EntriesRowChangeEvent(((EntriesRow)(e.Row)), e.Action));
                }
            }

            protected override void OnRowDeleted(System.Data.DataRowChangeEventArgs e)
            {
                base.OnRowDeleted(e);
                if ((this.EntriesRowDeleted != null))
                {
                    this.EntriesRowDeleted(this, new EntriesRowChangeEvent(((EntriesRow)(e.Row)), e.Action));
                }
            }

            protected override void OnRowDeleting(System.Data.DataRowChangeEventArgs e)
            {
                base.OnRowDeleting(e);
                if ((this.EntriesRowDeleting != null))
                {
                    this.EntriesRowDeleting(this, new EntriesRowChangeEvent(((EntriesRow)(e.Row)), e.Action));
                }
            }

            /// <summary>
            /// Removes the row from the collection outright, rather than marking it Deleted for a
            /// later AcceptChanges.
            /// </summary>
            public void RemoveEntriesRow(EntriesRow row)
            {
                this.Rows.Remove(row);
            }
        }

        /// <summary>Represents strongly named DataRow class.</summary>
        [DebuggerStepThrough()]
        public class EntriesRow : System.Data.DataRow
        {

            /// <summary>
            /// Cached owning table, taken once at construction. The cast assumes the row was built
            /// by an EntriesDataTable.
            /// </summary>
            private EntriesDataTable tableEntries;

            internal EntriesRow(System.Data.DataRowBuilder rb) : base(rb)
            {
                this.tableEntries = ((EntriesDataTable)(this.Table));
            }

            /// <summary>
            /// Reading DBNull makes the DateTime cast throw InvalidCastException, which is rethrown
            /// as StrongTypingException. Call IsLoggedNull first to avoid it.
            /// </summary>
            public System.DateTime Logged
            {
                get
                {
                    try
                    {
                        return ((System.DateTime)(this[this.tableEntries.LoggedColumn]));
                    }
                    catch (System.InvalidCastException e)
                    {
                        throw new System.Data.StrongTypingException("Cannot get value because it is DBNull.", e);
                    }
                }
                set
                {
                    this[this.tableEntries.LoggedColumn] = value;
                }
            }

            /// <summary>
            /// There is no DBNull translation here because the column rejects nulls once the row is
            /// added. On a new row that has not been filled in, the cast still throws
            /// InvalidCastException directly.
            /// </summary>
            public System.DateTime _Date
            {
                get
                {
                    return ((System.DateTime)(this[this.tableEntries._DateColumn]));
                }
                set
                {
                    this[this.tableEntries._DateColumn] = value;
                }
            }

            public string Path
            {
                get
                {
                    return ((string)(this[this.tableEntries.PathColumn]));
                }
                set
                {
                    this[this.tableEntries.PathColumn] = value;
                }
            }

            public int Version
            {
                get
                {
                    return ((int)(this[this.tableEntries.VersionColumn]));
                }
                set
                {
                    this[this.tableEntries.VersionColumn] = value;
                }
            }

            public string Action
            {
                get
                {
                    return ((string)(this[this.tableEntries.ActionColumn]));
                }
                set
                {
                    this[this.tableEntries.ActionColumn] = value;
                }
            }

            /// <summary>
            /// Uses the same DBNull-to-StrongTypingException pattern as Logged, for a nullable
            /// string column.
            /// </summary>
            public string User
            {
                get
                {
                    try
                    {
                        return ((string)(this[this.tableEntries.UserColumn]));
                    }
                    catch (System.InvalidCastException e)
                    {
                        throw new System.Data.StrongTypingException("Cannot get value because it is DBNull.", e);
                    }
                }
                set
                {
                    this[this.tableEntries.UserColumn] = value;
                }
            }

            /// <summary>
            /// Uses the same DBNull handling as User, for the Event column.
            /// </summary>
            public string _Event
            {
                get
                {
                    try
                    {
                        return ((string)(this[this.tableEntries._EventColumn]));
                    }
                    catch (System.InvalidCastException e)
                    {
                        throw new System.Data.StrongTypingException("Cannot get value because it is DBNull.", e);
                    }
                }
                set
                {
                    this[this.tableEntries._EventColumn] = value;
                }
            }

            /// <summary>
            /// Uses the same DBNull handling as User, for the Comment column.
            /// </summary>
            public string Comment
            {
                get
                {
                    try
                    {
                        return ((string)(this[this.tableEntries.CommentColumn]));
                    }
                    catch (System.InvalidCastException e)
                    {
                        throw new System.Data.StrongTypingException("Cannot get value because it is DBNull.", e);
                    }
                }
                set
                {
                    this[this.tableEntries.CommentColumn] = value;
                }
            }

            /// <summary>
            /// Pairs with the Logged getter: a true result means reading Logged would throw.
            /// </summary>
            public bool IsLoggedNull()
            {
                return this.IsNull(this.tableEntries.LoggedColumn);
            }

            /// <summary>
            /// Storing DBNull is allowed only because Logged is a nullable column. The same holds
            /// for the other Set*Null helpers below.
            /// </summary>
            public void SetLoggedNull()
            {
                this[this.tableEntries.LoggedColumn] = System.Convert.DBNull;
            }

            public bool IsUserNull()
            {
                return this.IsNull(this.tableEntries.UserColumn);
            }

            public void SetUserNull()
            {
                this[this.tableEntries.UserColumn] = System.Convert.DBNull;
            }

            public bool Is_EventNull()
            {
                return this.IsNull(this.tableEntries._EventColumn);
            }

            public void Set_EventNull()
            {
                this[this.tableEntries._EventColumn] = System.Convert.DBNull;
            }

            public bool IsCommentNull()
            {
                return this.IsNull(this.tableEntries.CommentColumn);
            }

            public void SetCommentNull()
            {
                this[this.tableEntries.CommentColumn] = System.Convert.DBNull;
            }
        }

        /// <summary>Represents the event arguments of a row change in the "Entries" table.</summary>
        [DebuggerStepThrough()]
        public class EntriesRowChangeEvent : System.EventArgs
        {

            private EntriesRow eventRow;

            private System.Data.DataRowAction eventAction;

            /// <summary>
            /// Holds the row and action passed in by the table's On* overrides. Both values are
            /// fixed at construction and exposed read-only.
            /// </summary>
            public EntriesRowChangeEvent(EntriesRow row, System.Data.DataRowAction action)
            {
                this.eventRow = row;
                this.eventAction = action;
            }

            public EntriesRow Row
            {
                get
                {
                    return this.eventRow;
                }
            }

            public System.Data.DataRowAction Action
            {
                get
                {
                    return this.eventAction;
                }
            }
        }
    }
}
