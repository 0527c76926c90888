Namespace Passwordstate
    Public Class SystemSetting
        ''' <summary>
        ''' Turns maintenance mode off in SystemSettings, over the same connection as the page's
        ''' UpdateKeysInSystemSettings.
        ''' </summary>
        Public Shared Sub DisableMaintenanceMode()
            Dim cmd As OleDb.OleDbCommand
            Dim sc As OleDb.OleDbConnection

            sc = New OleDb.OleDbConnection("Provider=SQLNCLI11;" & Configuration.ConfigurationManager.ConnectionStrings("PasswordstateConnectionString").ConnectionString)
            cmd = New OleDb.OleDbCommand("UPDATE [SystemSettings] SET MaintenanceMode = ?", sc)
            cmd.Parameters.AddWithValue("MaintenanceMode", False)

            sc.Open()
            cmd.ExecuteNonQuery()
            sc.Close()

            cmd.Dispose()
            sc.Dispose()
        End Sub
    End Class
End Namespace
