Namespace Pelravia.Bank

    ''' <summary>
    ''' Values of the signed-in user kept in the ASP.NET session
    ''' </summary>
    Public Class SessionHelper

        ''' <summary>
        ''' Name of the connection string of the signed-in user's branch
        ''' </summary>
        Public Shared Property BranchConnectionStringName() As String
            Get
                Return CStr(HttpContext.Current.Session("BranchConnectionStringName"))
            End Get
            Set(ByVal value As String)
                HttpContext.Current.Session("BranchConnectionStringName") = value
            End Set
        End Property

    End Class

End Namespace
