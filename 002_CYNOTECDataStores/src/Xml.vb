Imports CYNOTEC.Framework
Imports CYNOTEC.Framework.Config.Alerts.Service

Imports System.IO
Imports System.Xml

Public Class Xml
    Inherits Framework.DataStore.BaseDataStore


    'METHODS

    Public Overrides Sub CacheEntries(ByVal EntryData As Framework.EntryData)

        Dim storedData As New EntryData

        Try

            ' With no file yet, the store starts empty and the write below creates it.
            If (File.Exists(Me.DataStore("Path"))) Then storedData.ReadXml(Me.DataStore("Path"))

            For Each entryRow As EntryData.EntriesRow In EntryData.Entries
                With entryRow
                    ' A row is added only when no stored row has the same date, path, version
                    ' and action, so caching the same entries again adds nothing.
                    If (storedData.Entries.FindBy_DatePathVersionAction(._Date, .Path, .Version, .Action) Is Nothing) Then
                        storedData.Entries.Rows.Add(.ItemArray)
                    End If
                End With
            Next

            storedData.WriteXml(Me.DataStore("Path"))

        Finally
            storedData.Dispose()

        End Try

    End Sub

    Public Overrides Function FilterEntries(ByVal alert As Framework.Config.Alerts.Service.Alert) As Framework.EntryData

        Dim storedData As New EntryData

        Dim result As New EntryData

        Try

            If (Not File.Exists(Me.DataStore("Path"))) Then Return result

            storedData.ReadXml(Me.DataStore("Path"))

            Dim filter As String = alert.Filter.Content
            ' The time is quoted so it becomes a literal in the Select expression, e.g. "Date >
            ' @LastAlerted" turns into "Date > '...'". It is written in the table's locale,
            ' which Select reads it with.
            Dim lastSent As String = "'" & alert.LastSent.ToString(storedData.Entries.Locale) & "'"

            filter = filter.Replace("@LastAlerted", lastSent)

            Dim dataRows() As DataRow = storedData.Entries.Select(filter)

            For Each row As DataRow In dataRows
                ' ImportRow copies each row, since a DataRow cannot belong to two tables.
                result.Entries.ImportRow(row)
            Next

            Return result

        Catch
            ' The result is the caller's once returned, so it is disposed only on failure.
            result.Dispose()
            Throw

        Finally
            storedData.Dispose()

        End Try

    End Function

End Class
