Imports Cylaza.Sysatro.CAS.Core

' Stand-in for the larger program's medicine dictionary: MedicineList.axd?term=... answers, as JSON for the
' page's autocomplete, the items of the item master whose name holds the term.
Public Class MedicineListHandler
    Implements IHttpHandler

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim oItems As New List(Of Object)
        For Each oRow As DataRow In StoreDb.Query("SELECT ItemCode, ItemName FROM Item WHERE ItemName LIKE @p0 ORDER BY ItemName LIMIT 20",
                                                 "%" & context.Request.QueryString("term") & "%").Rows
            oItems.Add(New With {.label = oRow("ItemName"), .value = oRow("ItemName"), .code = oRow("ItemCode")})
        Next
        context.Response.ContentType = "application/json"
        context.Response.Write(New System.Web.Script.Serialization.JavaScriptSerializer().Serialize(oItems))
    End Sub
End Class
