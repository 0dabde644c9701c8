Imports System.Security.Cryptography
Imports System.Text
Imports TORTERIO.Secure.Interface

Namespace PlugInLib.Security

    Public Class SecurityUser
        Public Sub New(id As Integer, name As String, groupLevel As Integer)
            Me.ID = id
            Me.Name = name
            Me.GroupLevel = groupLevel
        End Sub

        Public ReadOnly Property ID As Integer
        Public ReadOnly Property Name As String
        Public ReadOnly Property GroupLevel As Integer
    End Class

    Public Class SecurityPolicy
        Implements ISecurityPolicy

        Public Sub New(groupLevel As Integer)
            Me.GroupLevel = groupLevel
        End Sub

        Public ReadOnly Property GroupLevel As Integer Implements ISecurityPolicy.GroupLevel
    End Class

    ''' <summary>
    ''' The program's sign-in. The user is the Windows/OS
    ''' user with ID and group level from the settings on this machine (PropertyService keys
    ''' ELDATIAView.Security.UserID / .GroupLevel, default 0 / 500). An administrator signs in with
    ''' the name and password set in ELDATIAView.Security.AdminUser and
    ''' ELDATIAView.Security.AdminPasswordHash (HashPassword of the password); with either unset,
    ''' nobody can sign in.
    ''' </summary>
    Public Class SecurityProvider

        Public Const AdminGroupLevel As Integer = 0

        Public Sub New()
            CurrentUser = New SecurityUser(PropertyService.Get(Of Integer)("ELDATIAView.Security.UserID", 0),
                                           Environment.UserName,
                                           PropertyService.Get(Of Integer)("ELDATIAView.Security.GroupLevel", 500))
        End Sub

        Public Property CurrentUser As SecurityUser

        ''' <summary>The policy of an area: its own setting ELDATIAView.Security.[name].GroupLevel, else the user's level.</summary>
        Public Function GetInheritedSecPolicy(name As String) As ISecurityPolicy
            Dim level = CurrentUser.GroupLevel
            If level <> AdminGroupLevel Then level = PropertyService.Get(Of Integer)("ELDATIAView.Security." & name & ".GroupLevel", level)
            Return New SecurityPolicy(level)
        End Function

        ''' <summary>Signs in the administrator; on success CurrentUser gets the administrator group level.</summary>
        Public Function Authenticate(userName As String, password As String) As Boolean
            Dim adminUser = PropertyService.Get(Of String)("ELDATIAView.Security.AdminUser", "")
            Dim adminHash = PropertyService.Get(Of String)("ELDATIAView.Security.AdminPasswordHash", "")
            If adminUser = "" OrElse adminHash = "" OrElse String.IsNullOrEmpty(password) Then Return False
            If Not String.Equals(userName, adminUser, StringComparison.OrdinalIgnoreCase) OrElse
               Not String.Equals(HashPassword(password), adminHash, StringComparison.OrdinalIgnoreCase) Then Return False
            CurrentUser = New SecurityUser(CurrentUser.ID, userName, AdminGroupLevel)
            Return True
        End Function

        ''' <summary>SHA-256 of the UTF-8 password as hex, the form kept in ELDATIAView.Security.AdminPasswordHash.</summary>
        Public Shared Function HashPassword(password As String) As String
            Using sha = SHA256.Create()
                Return BitConverter.ToString(sha.ComputeHash(Encoding.UTF8.GetBytes(password))).Replace("-", "")
            End Using
        End Function

    End Class

End Namespace
