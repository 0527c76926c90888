''' <summary>
''' A page of the tests' own, placed in the site by the test build: it puts into the session what the earlier
''' steps of a key rotation would, NewEncryptionKey and HMACKey from base64 and FIPSMode when asked for.
''' </summary>
Public Class SessionPage
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        Session("NewEncryptionKey") = Convert.FromBase64String(Request.QueryString("key"))
        Session("HMACKey") = Convert.FromBase64String(Request.QueryString("hmac"))
        If Request.QueryString("fips") IsNot Nothing Then Session("FIPSMode") = True
    End Sub
End Class
