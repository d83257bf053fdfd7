Imports CYNOTEC.Framework
Imports CYNOTEC.Framework.Config.Alerts.Service

Imports System.IO
Imports Xunit

Public Class XmlTests

    ''' <summary>
    ''' Each call gives the store its own temporary file name from a new GUID, so tests that run
    ''' together never read or write each other's data.
    ''' </summary>
    Private Shared Function NewStore() As Xml
        Dim store As New Xml
        store.DataStore("Path") = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".xml")
        Return store
    End Function

    ' Entries of 14 December 10:00, 15 December 09:00 and 15 December 18:00.
    Private Shared Function ThreeEntries() As EntryData
        Dim data As New EntryData
        data.Entries.AddEntriesRow(#12/14/2026 10:00:00 AM#, #12/14/2026 10:00:00 AM#, "docs/a.txt", 1, "Changed", "anna", Nothing, Nothing)
        data.Entries.AddEntriesRow(#12/15/2026 9:00:00 AM#, #12/15/2026 9:00:00 AM#, "docs/a.txt", 2, "Changed", "anna", Nothing, Nothing)
        data.Entries.AddEntriesRow(#12/15/2026 6:00:00 PM#, #12/15/2026 6:00:00 PM#, "docs/b.txt", 1, "Added", "bob", Nothing, Nothing)
        Return data
    End Function

    <Fact>
    Public Sub CacheEntriesStoresEachEntryOnceInThePathFile()
        Dim store As Xml = NewStore()
        Try
            store.CacheEntries(ThreeEntries())
            ' The same three entries are cached twice, and the count of three below checks that a
            ' second call adds no duplicate rows.
            store.CacheEntries(ThreeEntries())

            Dim stored As New EntryData
            ' Reading the file into a fresh EntryData checks what was written to the path, not
            ' what the store holds in memory.
            stored.ReadXml(store.DataStore("Path"))
            Assert.Equal(3, stored.Entries.Count)
            Assert.Equal("bob", stored.Entries.FindBy_DatePathVersionAction(#12/15/2026 6:00:00 PM#, "docs/b.txt", 1, "Added").User)
        Finally
            ' Deleting in Finally removes the temporary file even when an assertion fails.
            File.Delete(store.DataStore("Path"))
        End Try
    End Sub

    <Fact>
    Public Sub FilterEntriesReturnsTheEntriesSinceLastSent()
        Dim store As Xml = NewStore()
        Dim alert As New Alert
        ' With LastSent at midnight on 15 December, the entries at 09:00 and 18:00 that day are
        ' later and pass, while the 14 December 10:00 entry does not, so two are expected.
        alert.Filter.Content = "Date > @LastAlerted"
        alert.LastSent = #12/15/2026#
        ' The host's culture writes dates day first, but LastSent must still be read as 15 December.
        Dim culture As Globalization.CultureInfo = Globalization.CultureInfo.CurrentCulture
        Globalization.CultureInfo.CurrentCulture = New Globalization.CultureInfo("en-GB")
        Try
            store.CacheEntries(ThreeEntries())

            Dim result As EntryData = store.FilterEntries(alert)

            Assert.Equal(2, result.Entries.Count)
            Assert.NotNull(result.Entries.FindBy_DatePathVersionAction(#12/15/2026 9:00:00 AM#, "docs/a.txt", 2, "Changed"))
            Assert.NotNull(result.Entries.FindBy_DatePathVersionAction(#12/15/2026 6:00:00 PM#, "docs/b.txt", 1, "Added"))
        Finally
            ' Restoring the saved culture keeps the en-GB setting from leaking into later tests on
            ' this thread.
            Globalization.CultureInfo.CurrentCulture = culture
            File.Delete(store.DataStore("Path"))
        End Try
    End Sub

    <Fact>
    Public Sub FilterEntriesWithNoFileYetReturnsNoEntries()
        Dim alert As New Alert
        alert.Filter.Content = "Date > @LastAlerted"

        ' No entries were cached, so the path has no file, and the test expects an empty result
        ' rather than an exception.
        Assert.Equal(0, NewStore().FilterEntries(alert).Entries.Count)
    End Sub

End Class
