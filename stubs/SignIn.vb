' Stand-in for the larger program's sign-in: SignIn.axd?UserName=...&UserCode=...&OutletCode=... puts the
' values that the Store Requisition page reads into the session and opens the page. No password is checked.
Public Class SignInHandler
    Implements IHttpHandler, System.Web.SessionState.IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        For Each sKey As String In New String() {"UserName", "UserCode", "OutletCode"}
            context.Session(sKey) = context.Request.QueryString(sKey)
        Next
        context.Response.Redirect("~/Store/StoreRequisition.aspx")
    End Sub
End Class
