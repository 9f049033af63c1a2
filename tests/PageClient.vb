Imports System.IO
Imports System.Net
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

' The browser's side of the page, over real HTTP: a signed-in session, the form fields of the page it holds,
' and full postbacks that send them back with the clicked button.
Public Class PageClient
    Public Shared ReadOnly SiteUrl As String = Environment.GetEnvironmentVariable("SITE_URL")
    Public Shared ReadOnly SiteRoot As String = Environment.GetEnvironmentVariable("SITE_ROOT")
    Private ReadOnly oCookies As New CookieContainer
    Public Html As String
    Public Fields As New Dictionary(Of String, String)

    Public Sub New(Optional ByVal sOutletCode As String = "OUT01")
        Html = Send("/SignIn.axd?UserName=Tester&UserCode=U01&OutletCode=" & sOutletCode, Nothing, Nothing)
        ReadFields()
    End Sub

    Public Function Send(ByVal sPath As String, ByVal sBody As String, ByVal sContentType As String) As String
        Dim oRequest As HttpWebRequest = WebRequest.Create(SiteUrl & sPath)
        oRequest.CookieContainer = oCookies
        If sBody IsNot Nothing Then
            oRequest.Method = "POST"
            oRequest.ContentType = sContentType
            Using oWriter As New StreamWriter(oRequest.GetRequestStream)
                oWriter.Write(sBody)
            End Using
        End If
        Using oResponse As WebResponse = oRequest.GetResponse, oReader As New StreamReader(oResponse.GetResponseStream)
            Return oReader.ReadToEnd
        End Using
    End Function

    ' The fields that a browser posts: named inputs that are not buttons or disabled, and each select's chosen option.
    Private Sub ReadFields()
        Fields.Clear()
        For Each oTag As Match In Regex.Matches(Html, "<input [^>]*>")
            Dim sName As String = Attr(oTag.Value, "name")
            If sName <> "" AndAlso Not Regex.IsMatch(oTag.Value, "type=""(image|submit|button)""|disabled=") Then Fields(sName) = WebUtility.HtmlDecode(Attr(oTag.Value, "value"))
        Next
        For Each oSelect As Match In Regex.Matches(Html, "<select ([^>]*)>(.*?)</select>", RegexOptions.Singleline)
            Dim oOption As Match = Regex.Match(oSelect.Groups(2).Value, "<option selected=""selected"" value=""([^""]*)""")
            If Not oOption.Success Then oOption = Regex.Match(oSelect.Groups(2).Value, "value=""([^""]*)""")
            If Attr(oSelect.Groups(1).Value, "name") <> "" And Attr(oSelect.Groups(1).Value, "disabled") = "" Then Fields(Attr(oSelect.Groups(1).Value, "name")) = oOption.Groups(1).Value
        Next
    End Sub

    Private Shared Function Attr(ByVal sTag As String, ByVal sName As String) As String
        Return Regex.Match(sTag, "\s" & sName & "=""([^""]*)""").Groups(1).Value
    End Function

    ' The name of the field or button whose name ends in $sId; with several, the one at iIndex.
    Public Function FieldName(ByVal sId As String, Optional ByVal iIndex As Integer = 0) As String
        Return Regex.Matches(Html, "name=""([^""]*\$" & sId & ")""").Cast(Of Match).Select(Function(m) m.Groups(1).Value).Distinct.ElementAt(iIndex)
    End Function

    Public Sub SetField(ByVal sId As String, ByVal sValue As String)
        Fields(If(Fields.ContainsKey(sId), sId, FieldName(sId))) = sValue
    End Sub

    ' Posts the form back as a click on the button named sButton: an image button sends its click point.
    Public Function Click(ByVal sButton As String) As String
        Dim oPost As New Dictionary(Of String, String)(Fields)
        If Regex.IsMatch(Html, "type=""image"" name=""" & Regex.Escape(sButton) & """") Then
            oPost(sButton & ".x") = "5" : oPost(sButton & ".y") = "5"
        Else
            oPost(sButton) = Attr(Regex.Match(Html, "<input [^>]*name=""" & Regex.Escape(sButton) & """[^>]*>").Value, "value")
        End If
        Html = Send("/Store/StoreRequisition.aspx", String.Join("&", oPost.Select(Function(p) WebUtility.UrlEncode(p.Key) & "=" & WebUtility.UrlEncode(p.Value))), "application/x-www-form-urlencoded")
        ReadFields()
        Return Html
    End Function

    Public Function Text(ByVal sId As String) As String
        Return Regex.Match(Html, "id=""" & sId & """[^>]*>\s*(.*?)\s*</div>", RegexOptions.Singleline).Groups(1).Value
    End Function

    ' Fills the entry row with an item of the item master and adds it.
    Public Sub AddItem(ByVal sCode As String, ByVal sName As String, ByVal sQty As String)
        SetField("txt_MedList", sName) : SetField("hdnFooterMedCode", sCode) : SetField("txt_Qty", sQty)
        Click(FieldName("StoreReqImagebtnAdd"))
    End Sub

    ' Makes and saves a requisition with the given items (code, name, quantity); returns its number.
    Public Function SaveNew(ByVal ParamArray sItems() As String) As String
        Dim sNo As String = Text("div_lblDocId")
        For iIndex As Integer = 0 To sItems.Length - 1 Step 3
            AddItem(sItems(iIndex), sItems(iIndex + 1), sItems(iIndex + 2))
        Next
        Click("SaveButton")
        Return sNo
    End Function

    ' The history list's button sButton in the row of requisition number sNo.
    Public Function HistoryButton(ByVal sNo As String, ByVal sButton As String) As String
        Return Regex.Match(Html, "<td[^>]*>\s*\d+\s*</td>\s*<td[^>]*>\s*" & sNo & "\s*</td>.*?name=""([^""]*\$" & sButton & ")""", RegexOptions.Singleline).Groups(1).Value
    End Function

    Public Shared Function Execute(ByVal sSql As String, ByVal ParamArray oValues() As Object) As Object
        Using oConn As New SqliteConnection("Data Source=" & Path.Combine(SiteRoot, "App_Data", "StoreRequisition.db")), oCmd As New SqliteCommand(sSql, oConn)
            oConn.Open()
            For iIndex As Integer = 0 To oValues.Length - 1
                oCmd.Parameters.AddWithValue("@p" & iIndex, oValues(iIndex))
            Next
            Return oCmd.ExecuteScalar
        End Using
    End Function
End Class
