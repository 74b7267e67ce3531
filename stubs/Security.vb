' Stand-in for the host program's sign-in and rights: the user is an ixuser row, the rights are
' rows of T_HOST_RECHTE (module, optional LIEGID or HID, read, write, group level, SG admin).
Imports TORTERIO.XMLStructure

Namespace Secure.Interface
    Public Class User
        Public Property ID As Integer
        Public Property Name As String
        Public Property Login As String
    End Class

    Public Interface ISecurityProvider
        ReadOnly Property CurrentUser As User
        Function IsUserSGAdmin() As Boolean
    End Interface
End Namespace

Namespace TORTERIO.BLL.DRARALIO
    Public Class DRARALIOSecurityPolicy
        Public Property AllowRead As Boolean
        Public Property AllowWrite As Boolean
        Public Property GroupLevel As Integer = 9999
    End Class

    Public Class DRARALIOSecurityProvider
        Implements Secure.Interface.ISecurityProvider

        Private Shared m_ds As TORTERIODataSource
        Private Shared m_User As Secure.Interface.User

        ''' <summary>Signs in the ixuser row with this login; there is no password.</summary>
        Public Shared Function SignIn(ds As TORTERIODataSource, login As String) As DRARALIOSecurityProvider
            Dim dt As DataTable = ds.RunQuery("select id, name from ixuser where [user] = @p0", login)
            If dt.Rows.Count = 0 Then Throw New UnauthorizedAccessException("Unbekannter Benutzer: " & login)
            m_ds = ds
            m_User = New Secure.Interface.User With {.ID = CInt(dt.Rows(0)("id")), .Name = dt.Rows(0)("name").ToString, .Login = login}
            Return New DRARALIOSecurityProvider
        End Function

        Public Shared ReadOnly Property CurrentUser As Secure.Interface.User
            Get
                Return m_User
            End Get
        End Property

        Private ReadOnly Property CurrentUserOfProvider As Secure.Interface.User Implements Secure.Interface.ISecurityProvider.CurrentUser
            Get
                Return m_User
            End Get
        End Property

        Public Function IsUserSGAdmin() As Boolean Implements Secure.Interface.ISecurityProvider.IsUserSGAdmin
            Return CInt(m_ds.RunQuery("select count(*) from T_HOST_RECHTE where userid = @p0 and sgadmin = 1", m_User.ID).Rows(0)(0)) > 0
        End Function

        ''' <summary>The module's own right, without a property.</summary>
        Public Shared Function GetInheritedSecPolicy(modul As String) As DRARALIOSecurityPolicy
            Return If(ReadPolicy("liegid is null", modul, Nothing), New DRARALIOSecurityPolicy)
        End Function

        ''' <summary>The right for one property; without rights where the user has none for it.</summary>
        Public Shared Function GetInheritedSecPolicyProjectDependend(modul As String, liegid As String) As DRARALIOSecurityPolicy
            Return If(ReadPolicy("liegid = @p2", modul, liegid), New DRARALIOSecurityPolicy)
        End Function

        Private Shared Function ReadPolicy(condition As String, modul As String, liegid As String) As DRARALIOSecurityPolicy
            If m_User Is Nothing Then Return Nothing
            Dim dt As DataTable = m_ds.RunQuery("select allowread, allowwrite, grouplevel from T_HOST_RECHTE where userid = @p0 and modul = @p1 and " & condition, m_User.ID, modul, liegid)
            If dt.Rows.Count = 0 Then Return Nothing
            Dim r As DataRow = dt.Rows(0)
            Return New DRARALIOSecurityPolicy With {.AllowRead = CInt(r("allowread")) = 1, .AllowWrite = CInt(r("allowwrite")) = 1, .GroupLevel = CInt(r("grouplevel"))}
        End Function
    End Class
End Namespace

Namespace DOX.Framework.Core
    Public Class HID
        Public ReadOnly Property Value As String
        Public Sub New(value As String)
            Me.Value = value
        End Sub
    End Class

    ''' <summary>Which HIDs (and the HIDs below them) the signed-in user may see.</summary>
    Public Class HidSecurityProvider
        Private ReadOnly m_Assigned As List(Of String)
        Private ReadOnly m_All As Boolean
        Public Sub New(ds As TORTERIODataSource, provider As Secure.Interface.ISecurityProvider)
            m_All = provider.IsUserSGAdmin()
            m_Assigned = (From r As DataRow In ds.RunQuery("select distinct hid from T_HOST_RECHTE where userid = @p0 and hid is not null", provider.CurrentUser.ID).Rows Select CStr(r(0))).ToList
        End Sub
        Public Function IsHidAssigned(hid As HID) As Boolean
            Return m_All OrElse m_Assigned.Any(Function(a) hid.Value.StartsWith(a))
        End Function
        Public Function IsHidAssignedSQL(tableAlias As String) As String
            If m_All Then Return "1=1"
            If m_Assigned.Count = 0 Then Return "1=0"
            Return String.Join(" or ", m_Assigned.Select(Function(a) tableAlias & ".hid like '" & a.Replace("'", "''") & "%'"))
        End Function
    End Class

    Public Class ApplicationSpace
        Public Property SecurityProvider As HidSecurityProvider
    End Class

    Public Class Infrastructure
        Public Shared Property AppSpaces As Dictionary(Of String, ApplicationSpace)
        Public Shared Sub Initialize(ds As TORTERIODataSource, manager As TORTERIO.PlugInLib.PlugInManager)
            AppSpaces = New Dictionary(Of String, ApplicationSpace) From {{"Standard", New ApplicationSpace With {.SecurityProvider = New HidSecurityProvider(ds, manager.SecurityProvider)}}}
        End Sub
    End Class
End Namespace
