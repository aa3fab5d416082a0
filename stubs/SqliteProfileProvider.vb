' Stand-in for the SQL Server database that would hold the site's profiles: keeps each user's
' serialized profile values in the SQLite file App_Data/Profiles.sqlite under the web root, one row
' a value; a provider-specific value (as a plain String property is) is kept as it is. Only what
' the sign-in migration reaches works: load, save and delete by user name or anonymous id.
Imports Mono.Data.Sqlite

Public Class SqliteProfileProvider
    Inherits ProfileProvider

    ''' <summary>
    ''' The application name is kept but no query uses it, so every application shares the same
    ''' rows, unlike SqlProfileProvider, which keeps each application's profiles apart by this name.
    ''' </summary>
    Public Overrides Property ApplicationName() As String

    Public Overrides Function GetPropertyValues(ByVal context As SettingsContext, ByVal collection As SettingsPropertyCollection) As SettingsPropertyValueCollection
        Dim values As New SettingsPropertyValueCollection()
        For Each prop As SettingsProperty In collection
            values.Add(New SettingsPropertyValue(prop))
        Next
        Using connection As SqliteConnection = Open(), command As SqliteCommand = NewCommand(connection, "SELECT Name, Value FROM Profiles WHERE UserName = @UserName", context("UserName"))
            Using reader As SqliteDataReader = command.ExecuteReader()
                While reader.Read()
                    Dim value As SettingsPropertyValue = values(reader.GetString(0))
                    If value IsNot Nothing AndAlso Not reader.IsDBNull(1) Then
                        If value.Property.SerializeAs = SettingsSerializeAs.ProviderSpecific Then
                            value.PropertyValue = reader.GetValue(1)
                        Else
                            value.SerializedValue = reader.GetValue(1)
                        End If
                        value.IsDirty = False
                    End If
                End While
            End Using
        End Using
        Return values
    End Function

    Public Overrides Sub SetPropertyValues(ByVal context As SettingsContext, ByVal collection As SettingsPropertyValueCollection)
        Using connection As SqliteConnection = Open()
            For Each value As SettingsPropertyValue In collection
                Using command As SqliteCommand = NewCommand(connection, "INSERT OR REPLACE INTO Profiles (UserName, Name, Value) VALUES (@UserName, @Name, @Value)", context("UserName"), value.Name, If(value.Property.SerializeAs = SettingsSerializeAs.ProviderSpecific, value.PropertyValue, value.SerializedValue))
                    command.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    Public Overrides Function DeleteProfiles(ByVal usernames() As String) As Integer
        Dim deleted As Integer = 0
        Using connection As SqliteConnection = Open()
            For Each userName As String In usernames
                Using command As SqliteCommand = NewCommand(connection, "DELETE FROM Profiles WHERE UserName = @UserName", userName)
                    If command.ExecuteNonQuery() > 0 Then deleted += 1
                End Using
            Next
        End Using
        Return deleted
    End Function

    ' Creates the file and its table once, when the site loads the provider.
    Public Overrides Sub Initialize(ByVal name As String, ByVal config As Collections.Specialized.NameValueCollection)
        ' Only the name and config go to the base class; the database path is fixed under
        ' App_Data, whereas SqlProfileProvider takes its database from a connection string named
        ' in config.
        MyBase.Initialize(name, config)
        Dim folder As String = Path.Combine(HttpRuntime.AppDomainAppPath, "App_Data")
        Directory.CreateDirectory(folder)
        connectionString = "Data Source=" & Path.Combine(folder, "Profiles.sqlite")
        Using connection As SqliteConnection = Open(), command As SqliteCommand = NewCommand(connection, "CREATE TABLE IF NOT EXISTS Profiles (UserName TEXT NOT NULL, Name TEXT NOT NULL, Value, PRIMARY KEY (UserName, Name))")
            command.ExecuteNonQuery()
        End Using
    End Sub

    Private connectionString As String

    Private Function Open() As SqliteConnection
        Dim connection As New SqliteConnection(connectionString)
        connection.Open()
        Return connection
    End Function

    ' The values fill @UserName, @Name and @Value in that order.
    Private Shared Function NewCommand(ByVal connection As SqliteConnection, ByVal sql As String, ByVal ParamArray values() As Object) As SqliteCommand
        Dim result As New SqliteCommand(sql, connection)
        Dim names() As String = {"@UserName", "@Name", "@Value"}
        For i As Integer = 0 To values.Length - 1
            result.Parameters.AddWithValue(names(i), If(values(i), DBNull.Value))
        Next
        Return result
    End Function

    Public Overrides Function DeleteProfiles(ByVal profiles As ProfileInfoCollection) As Integer
        ' Deleting by ProfileInfoCollection, counting inactive profiles and every paged lookup
        ' below throw NotSupportedException here, whereas SqlProfileProvider carries them out
        ' against its database.
        Throw New NotSupportedException()
    End Function

    Public Overrides Function DeleteInactiveProfiles(ByVal authenticationOption As ProfileAuthenticationOption, ByVal userInactiveSinceDate As DateTime) As Integer
        Throw New NotSupportedException()
    End Function

    Public Overrides Function GetNumberOfInactiveProfiles(ByVal authenticationOption As ProfileAuthenticationOption, ByVal userInactiveSinceDate As DateTime) As Integer
        Throw New NotSupportedException()
    End Function

    Public Overrides Function GetAllProfiles(ByVal authenticationOption As ProfileAuthenticationOption, ByVal pageIndex As Integer, ByVal pageSize As Integer, ByRef totalRecords As Integer) As ProfileInfoCollection
        Throw New NotSupportedException()
    End Function

    Public Overrides Function GetAllInactiveProfiles(ByVal authenticationOption As ProfileAuthenticationOption, ByVal userInactiveSinceDate As DateTime, ByVal pageIndex As Integer, ByVal pageSize As Integer, ByRef totalRecords As Integer) As ProfileInfoCollection
        Throw New NotSupportedException()
    End Function

    Public Overrides Function FindProfilesByUserName(ByVal authenticationOption As ProfileAuthenticationOption, ByVal usernameToMatch As String, ByVal pageIndex As Integer, ByVal pageSize As Integer, ByRef totalRecords As Integer) As ProfileInfoCollection
        Throw New NotSupportedException()
    End Function

    Public Overrides Function FindInactiveProfilesByUserName(ByVal authenticationOption As ProfileAuthenticationOption, ByVal usernameToMatch As String, ByVal userInactiveSinceDate As DateTime, ByVal pageIndex As Integer, ByVal pageSize As Integer, ByRef totalRecords As Integer) As ProfileInfoCollection
        Throw New NotSupportedException()
    End Function
End Class
