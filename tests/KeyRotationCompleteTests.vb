''' <summary>
''' Each test goes through the page as the host serves it, with a session of its own that the tests' session
''' page fills as the earlier steps of a key rotation would. ./test starts the site and runs them.
''' </summary>
Public Class KeyRotationCompleteTests
    Private Const Site As String = "http://127.0.0.1:8080"
    ' The site that the build lays out, from the folder that the runner runs the tests in (tests/bin/Debug/net48).
    Private Const SiteDir As String = "../../../../site/"
    Private Const PagePath As String = "/admin/encryptionkeys/keyrotationcomplete.aspx"
    Private ReadOnly Client As New HttpClient(New HttpClientHandler() With {.CookieContainer = New CookieContainer()}) With {.BaseAddress = New Uri(Site)}
    Private ReadOnly EncryptionKey As Byte() = NewKey()
    Private ReadOnly HMACKey As Byte() = NewKey()

    <Fact>
    Public Sub FirstLoadRendersTurnsMaintenanceModeOffAndStoresNewShares()
        Database("UPDATE SystemSettings SET MaintenanceMode = ?", True)
        Dim before = Settings()
        Dim html As String = LoadPage(False)
        Dim after = Settings()

        Assert.Contains("<meta name=""robots""", html)
        Assert.Contains("Key Rotation Complete</div>", html)
        Assert.Contains(".stLink2 {", html)
        Assert.Contains("images/black-keyrotation-16.png", html)
        Assert.Matches("<a id=""StartButton""[^>]*>", html)
        Assert.Equal("1", before("MaintenanceMode"))
        Assert.Equal("0", after("MaintenanceMode"))
        For Each name In {"Secret1", "Secret2", "Secret3", "Secret4"}
            Assert.NotEqual(before(name), after(name))
        Next
        ' The first two of three shares: neither a key's hex text nor the same share twice.
        Assert.StartsWith("1-", after("Secret1"))
        Assert.StartsWith("2-", after("Secret3"))
        Assert.StartsWith("1-", after("Secret2"))
        Assert.StartsWith("2-", after("Secret4"))
    End Sub

    <Fact>
    Public Sub FirstLoadInFIPSModeStoresTheKeysHalves()
        LoadPage(True)
        Dim after = Settings()

        Dim key As String = HexText(EncryptionKey), hmac As String = HexText(HMACKey)
        Assert.Equal(key.Substring(0, 32), after("Secret1"))
        Assert.Equal(key.Substring(32), after("Secret3"))
        Assert.Equal(hmac.Substring(0, 32), after("Secret2"))
        Assert.Equal(hmac.Substring(32), after("Secret4"))
    End Sub

    <Fact>
    Public Sub PostbackChangesNeitherStore()
        Dim html As String = LoadPage(False)
        Dim before = Settings()
        Dim fields As New Dictionary(Of String, String)
        For Each field As Match In Regex.Matches(html, "<input type=""hidden"" name=""([^""]*)"" id=""[^""]*"" value=""([^""]*)""")
            fields(field.Groups(1).Value) = WebUtility.HtmlDecode(field.Groups(2).Value)
        Next
        Assert.Contains("__VIEWSTATE", fields.Keys)

        Client.PostAsync(PagePath, New FormUrlEncodedContent(fields)).Result.EnsureSuccessStatusCode()

        Assert.Equal(before, Settings())
    End Sub

    ' Puts the keys into this client's session, then loads the page for the first time.
    Private Function LoadPage(ByVal fips As Boolean) As String
        Client.GetAsync("/tests/session.aspx?key=" & Uri.EscapeDataString(Convert.ToBase64String(EncryptionKey)) &
                        "&hmac=" & Uri.EscapeDataString(Convert.ToBase64String(HMACKey)) & If(fips, "&fips=1", "")).Result.EnsureSuccessStatusCode()
        Return Client.GetStringAsync(PagePath).Result
    End Function

    ' MaintenanceMode, Secret3 and Secret4 from the database; Secret1 and Secret2 from the site's web.config.
    Private Shared Function Settings() As Dictionary(Of String, String)
        Dim values As New Dictionary(Of String, String)
        Dim row As DataRow = Database("SELECT MaintenanceMode, Secret3, Secret4 FROM SystemSettings").Rows(0)
        For Each column As DataColumn In row.Table.Columns
            values(column.ColumnName) = Convert.ToString(row(column))
        Next
        For Each setting In XDocument.Load(SiteDir & "web.config").Root.Element("appSettings").Elements("add")
            values(setting.@key) = setting.@value
        Next
        Return values
    End Function

    ' Runs SQL on the site's database, over its own connection string, with values bound to ? in order.
    Private Shared Function Database(ByVal sql As String, ParamArray values() As Object) As DataTable
        Dim table As New DataTable()
        Using connection As New MySqlConnector.MySqlConnection(XDocument.Load(SiteDir & "connectionStrings.config").Root.Element("add").@connectionString),
              command As New MySqlConnector.MySqlCommand(sql, connection)
            For Each value In values
                command.Parameters.Add(New MySqlConnector.MySqlParameter() With {.Value = value})
            Next
            connection.Open()
            table.Load(command.ExecuteReader())
        End Using
        Return table
    End Function

    Private Shared Function NewKey() As Byte()
        Dim key(31) As Byte
        Security.Cryptography.RandomNumberGenerator.Create().GetBytes(key)
        Return key
    End Function

    Private Shared Function HexText(ByVal key As Byte()) As String
        Return BitConverter.ToString(key).Replace("-", "")
    End Function
End Class
