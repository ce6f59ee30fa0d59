Namespace Passwordstate

    Public Class Common

        ''' <summary>
        ''' Sends the browser to the start page when the session is new (it expired, or the start
        ''' page was never used), which ends the request; else returns.
        ''' </summary>
        Public Shared Sub QuerySessionStatus(ByVal PagePath As String)

            If HttpContext.Current.Session.IsNewSession Then
                HttpContext.Current.Response.Redirect("~/default.aspx")
            End If

        End Sub

        ''' <summary>
        ''' The style tag that a page writes into its head.
        ''' </summary>
        Public Shared Function ReturnCSSStyling() As String

            Return "<style type=""text/css"">body { font-family: Arial, sans-serif; font-size: 12px; }</style>"

        End Function

    End Class

End Namespace
