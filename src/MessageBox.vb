Namespace Pelravia.UserControls

    ''' <summary>
    ''' Shows messages to the user of the current page
    ''' </summary>
    Public Class MessageBox

        ''' <summary>
        ''' Registers a startup alert with the message on the current page
        ''' </summary>
        Public Shared Sub Show(ByVal message As String)
            Dim page As System.Web.UI.Page = CType(HttpContext.Current.Handler, System.Web.UI.Page)
            page.ClientScript.RegisterStartupScript(GetType(MessageBox), "MessageBox", "alert(" & HttpUtility.JavaScriptStringEncode(message, True) & ");", True)
        End Sub

    End Class

End Namespace
