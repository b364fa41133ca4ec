' Stand-in for the sign-in service: Mono's SqlMembershipProvider needs SQL Server, so this one answers
' asp:Login and Membership.GetUser from the Users table, whose UserID is the ProviderUserKey.
Imports System.Configuration
Imports System.Data.OleDb
Imports System.Web.Security

Public Class UsersMembershipProvider
    Inherits SqlMembershipProvider

    Private Shared Function FindUser(ByVal username As String) As OleDbDataReader
        Dim connection As New OleDbConnection(ConfigurationManager.ConnectionStrings("HatConnStr").ConnectionString)
        Dim command As New OleDbCommand("SELECT UserID, Password FROM Users WHERE UserName=@f1", connection)
        command.Parameters.AddWithValue("@f1", username)
        connection.Open()
        FindUser = command.ExecuteReader
        connection.Close()
    End Function

    Public Overrides Function ValidateUser(ByVal username As String, ByVal password As String) As Boolean
        Dim reader As OleDbDataReader = FindUser(username)
        Return reader.Read() AndAlso reader.GetValue(1) = password
    End Function

    ''' <summary>
    ''' userIsOnline is ignored here, whereas SqlMembershipProvider records the user's last activity
    ''' when it is true.
    ''' </summary>
    Public Overrides Function GetUser(ByVal username As String, ByVal userIsOnline As Boolean) As MembershipUser
        Dim reader As OleDbDataReader = FindUser(username)
        If Not reader.Read() Then Return Nothing
        Return New MembershipUser(Name, username, reader.GetValue(0), "", "", "", True, False,
                                  Date.Now, Date.Now, Date.Now, Date.Now, Date.MinValue)
    End Function
End Class
