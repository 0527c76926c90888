' Finishes an encryption key rotation when the page first loads. It takes the new encryption key
' and HMAC key from session and splits each into two parts. Secret1 and Secret2 are saved in
' web.config appSettings, and Secret3 and Secret4 are saved in the SystemSettings table. The
' session's FIPSMode flag picks the split method: secret sharing, or plain halving of the hex
' string. Both update methods read Session Secret1 to Secret4, so a split method has to run before
' them.
Imports System.Configuration
Imports System.Web
Imports Passwordstate

Public Class admin_encryptionkeys_keyrotationcomplete
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected WithEvents litHead As Global.System.Web.UI.WebControls.Literal
    Protected WithEvents Head1 As Global.System.Web.UI.HtmlControls.HtmlHead
    Protected WithEvents RadStyleSheetManager1 As Global.Telerik.Web.UI.RadStyleSheetManager
    Protected WithEvents RadScriptManager1 As Global.Telerik.Web.UI.RadScriptManager
    Protected WithEvents RadAjaxManager1 As Global.Telerik.Web.UI.RadAjaxManager
    Protected WithEvents Image1 As Global.System.Web.UI.WebControls.Image
    Protected WithEvents StartButton As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents MainPanel As Global.Telerik.Web.UI.RadAjaxPanel
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected ReadOnly Property ApplicationInstance() As Global.ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance, Global.ASP.global_asax)
        End Get
    End Property

#Region "Page Events"
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' All of the rotation work runs only on the first request, so postbacks from the page's
        ' controls never split or persist the keys again.
        If Not Page.IsPostBack Then

            litHead.Text = Environment.NewLine & Common.ReturnCSSStyling()

            ' If we're currently in maintenance mode, disable it now.
            SystemSetting.DisableMaintenanceMode()

            If HttpContext.Current.Session("FIPSMode") = True Then
                SplitKeysIntoSecrets_FIPS()
            Else
                SplitKeysIntoSecrets()
            End If

            ' These two calls come after the split, because both store the Secret1 to Secret4
            ' session values that the split just wrote.
            UpdateKeysInSystemSettings()
            UpdateSecretsWebConfigFile()

            Session("LastActiveSessionTime") = Common.GetCurrentDateTime()
        End If

    End Sub
#End Region

#Region "Public Code"
    ''' <summary>
    ''' Each key's hex form goes to SplitMessage with 2 and 3, and the loop keeps the first two
    ''' shares returned and drops the rest. The encryption key's shares go to Secret1 and Secret3,
    ''' and the HMAC key's shares go to Secret2 and Secret4. This way web.config and the database
    ''' each get one share of each key.
    ''' </summary>
    Public Shared Sub SplitKeysIntoSecrets()
        Dim multiSecret As String = ""
        Dim splitSecret As String = ""
        Dim counter As Integer = 0

        multiSecret = Crypto.ToHexString(HttpContext.Current.Session("NewEncryptionKey"))
        For Each splitSecret In Moserware.Security.Cryptography.SecretSplitter.SplitMessage(multiSecret, 2, 3)

            If counter = 0 Then
                HttpContext.Current.Session("Secret1") = splitSecret
            End If

            If counter = 1 Then
                HttpContext.Current.Session("Secret3") = splitSecret
            End If

            counter += 1
        Next


        multiSecret = Crypto.ToHexString(HttpContext.Current.Session("HMACKey"))
        ' The counter is reset so the HMAC shares are numbered again from zero.
        counter = 0
        For Each splitSecret In Moserware.Security.Cryptography.SecretSplitter.SplitMessage(multiSecret, 2, 3)

            If counter = 0 Then
                HttpContext.Current.Session("Secret2") = splitSecret
            End If

            If counter = 1 Then
                HttpContext.Current.Session("Secret4") = splitSecret
            End If

            counter += 1
        Next
    End Sub

    ''' <summary>
    ''' Each hex string is cut at its midpoint with integer division. A 64-character string gives
    ''' characters 0 to 31 and 32 to 63. A 65-character string has a midpoint of 32, so the second
    ''' part gets the extra character.
    ''' </summary>
    Public Shared Sub SplitKeysIntoSecrets_FIPS()
        Dim halfWayPoint As Integer

        Dim multiSecret As String = Crypto.ToHexString(HttpContext.Current.Session("NewEncryptionKey"))
        halfWayPoint = multiSecret.Length \ 2
        HttpContext.Current.Session("Secret1") = multiSecret.Substring(0, halfWayPoint)
        HttpContext.Current.Session("Secret3") = multiSecret.Substring(halfWayPoint)

        multiSecret = Crypto.ToHexString(HttpContext.Current.Session("HMACKey"))
        halfWayPoint = multiSecret.Length \ 2
        HttpContext.Current.Session("Secret2") = multiSecret.Substring(0, halfWayPoint)
        HttpContext.Current.Session("Secret4") = multiSecret.Substring(halfWayPoint)
    End Sub

    Public Shared Sub UpdateKeysInSystemSettings()
        Dim cmd As OleDb.OleDbCommand
        Dim sc As OleDb.OleDbConnection
        Dim strSQL As String

        sc = New OleDb.OleDbConnection("Provider=SQLNCLI11;" & ConfigurationManager.ConnectionStrings("PasswordstateConnectionString").ConnectionString)

        ' There is no WHERE clause, so every row of SystemSettings gets the same two values.
        strSQL = "UPDATE [SystemSettings] SET Secret3 = ?, Secret4 = ?"
        cmd = New OleDb.OleDbCommand(strSQL, sc)

        ' OLE DB binds "?" placeholders by position, so these parameters must be added in the same
        ' order as the columns in the SQL.
        cmd.Parameters.AddWithValue("Secret3", HttpContext.Current.Session("Secret3"))
        cmd.Parameters.AddWithValue("Secret4", HttpContext.Current.Session("Secret4"))

        sc.Open()
        cmd.ExecuteNonQuery()
        sc.Close()

        cmd.Dispose()
        sc.Dispose()
    End Sub

    Public Shared Sub UpdateSecretsWebConfigFile()
        Dim webConfig As System.Configuration.Configuration = Web.Configuration.WebConfigurationManager.OpenWebConfiguration(HttpContext.Current.Request.ApplicationPath)

        ' Each existing key is removed before it is added again, so the saved setting holds only
        ' the new session value. Save writes web.config to disk.
        webConfig.AppSettings.Settings.Remove("Secret1")
        webConfig.AppSettings.Settings.Remove("Secret2")

        webConfig.AppSettings.Settings.Add("Secret1", HttpContext.Current.Session("Secret1"))
        webConfig.AppSettings.Settings.Add("Secret2", HttpContext.Current.Session("Secret2"))

        webConfig.Save()
    End Sub
#End Region

End Class
