/*
 * Tests the EntryData typed DataSet through its Entries table. Each test builds a fresh one-row
 * set with OneEntry and finds that row again by its four key values: date, path, version and
 * action. The tests cover the key constraint, the null handling of User, a round trip through
 * XmlSerializer, a round trip through GetObjectData and the non-public deserialization
 * constructor, and Clone.
 */
using System;
using System.Data;
using System.IO;
using System.Reflection;
using System.Runtime.Serialization;
using System.Xml.Schema;
using System.Xml.Serialization;
using CYNOTEC.Framework;
using Xunit;

namespace CYNOTEC.Framework.Tests
{
    public class EntryDataTests
    {
        private static readonly DateTime Date = new DateTime(2026, 12, 15, 2, 0, 0);

        private static EntryData OneEntry()
        {
            EntryData data = new EntryData();
            // The key of this row is Date, "docs/a.txt", version 1 and "Changed". Every lookup
            // below uses these values.
            data.Entries.AddEntriesRow(Date, Date, "docs/a.txt", 1, "Changed", "anna", "Saved", "first");
            return data;
        }

        [Fact]
        public void EntriesAreKeyedOnDatePathVersionAndAction()
        {
            EntryData data = OneEntry();

            Assert.Equal("anna", data.Entries.FindBy_DatePathVersionAction(Date, "docs/a.txt", 1, "Changed").User);
            // Changing only the version from 1 to 2 finds nothing, so the version is part of the
            // key.
            Assert.Null(data.Entries.FindBy_DatePathVersionAction(Date, "docs/a.txt", 2, "Changed"));
            // Same four key values with a different user breaks the key, so adding the row throws.
            Assert.Throws<ConstraintException>(() => data.Entries.AddEntriesRow(Date, Date, "docs/a.txt", 1, "Changed", "bob", null, null));
        }

        [Fact]
        public void NullUserIsReportedAndItsPropertyThrows()
        {
            EntryData data = OneEntry();
            EntryData.EntriesRow row = data.Entries[0];
            row.SetUserNull();

            Assert.True(row.IsUserNull());
            // The typed User property throws instead of returning null, so callers must check
            // IsUserNull first.
            Assert.Throws<StrongTypingException>(() => row.User);
        }

        [Fact]
        public void RowsSurviveXmlSerializer()
        {
            XmlSerializer serializer = new XmlSerializer(typeof(EntryData));
            StringWriter writer = new StringWriter();
            serializer.Serialize(writer, OneEntry());

            EntryData copy = (EntryData)serializer.Deserialize(new StringReader(writer.ToString()));

            Assert.Equal("first", copy.Entries.FindBy_DatePathVersionAction(Date, "docs/a.txt", 1, "Changed").Comment);

            // GetSchemaSerializable is a non-public instance method, so it is reached by
            // reflection. Its schema must start with an element named EntryData.
            XmlSchema schema = (XmlSchema)typeof(EntryData).GetMethod("GetSchemaSerializable", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(copy, null);
            Assert.Equal("EntryData", ((XmlSchemaElement)schema.Items[0]).Name);
        }

        [Fact]
        public void RowsSurviveGetObjectDataAndTheDeserializationConstructor()
        {
#pragma warning disable SYSLIB0050, SYSLIB0051
            SerializationInfo info = new SerializationInfo(typeof(EntryData), new FormatterConverter());
            // GetObjectData fills info. The constructor found below then rebuilds a set from that
            // same info.
            OneEntry().GetObjectData(info, new StreamingContext());
#pragma warning restore SYSLIB0050, SYSLIB0051
            ConstructorInfo constructor = typeof(EntryData).GetConstructor(BindingFlags.NonPublic | BindingFlags.Instance, null, new Type[] { typeof(SerializationInfo), typeof(StreamingContext) }, null);

            EntryData copy = (EntryData)constructor.Invoke(new object[] { info, new StreamingContext() });

            Assert.Equal("Saved", copy.Entries.FindBy_DatePathVersionAction(Date, "docs/a.txt", 1, "Changed")._Event);
        }

        [Fact]
        public void CloneIsATypedCopyThatTakesNewRows()
        {
            EntryData data = OneEntry();

            EntryData clone = (EntryData)data.Clone();
            // DataSet.Clone copies the schema but no rows, so bob's row is the clone's first row
            // and the original keeps its single row.
            clone.Entries.AddEntriesRow(Date, Date, "docs/b.txt", 1, "Added", "bob", null, null);

            Assert.Equal("bob", clone.Entries[0].User);
            Assert.Equal(1, data.Entries.Count);
        }
    }
}
