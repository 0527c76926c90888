Namespace Passwordstate
    ''' <summary>
    ''' Holds no state of its own: both members are Shared and build their result fresh on each
    ''' call.
    ''' </summary>
    Public Class Common
        ''' <summary>
        ''' The shared styling, as one style block for the head, for the classes that the pages' markup uses.
        ''' </summary>
        Public Shared Function ReturnCSSStyling() As String
            ' Environment.NewLine puts each rule on its own line in the page source, and the
            ' doubled quotes write the type attribute's quotation marks inside the VB string.
            Return "<style type=""text/css"">" & Environment.NewLine &
                "body { margin: 0; font-family: Arial, Helvetica, sans-serif; font-size: 13px; color: #333333; background-color: #f4f4f4; }" & Environment.NewLine &
                ".outerPageContainer { padding: 20px; }" & Environment.NewLine &
                ".innerPageContainer { background-color: #ffffff; border: 1px solid #d6d6d6; }" & Environment.NewLine &
                ".paddingContainer { padding: 20px; }" & Environment.NewLine &
                ".title { font-size: 18px; font-weight: bold; margin-bottom: 15px; }" & Environment.NewLine &
                ".mainPanel { width: 100%; }" & Environment.NewLine &
                ".stLink2 { color: #1a5c9e; font-weight: bold; text-decoration: none; }" & Environment.NewLine &
                "</style>"
        End Function

        ''' <summary>
        ''' Gives the server's local time rather than UTC, so the value follows the host's time zone
        ''' and daylight-saving changes.
        ''' </summary>
        Public Shared Function GetCurrentDateTime() As DateTime
            Return DateTime.Now
        End Function
    End Class
End Namespace
