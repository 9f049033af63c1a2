Namespace Cylaza.Sysatro.CAS.Core
    Public Class GenFunction
        ' Runs sScript in the browser once the response, full or partial (UpdatePanel), has loaded. Each
        ' call is a statement of its own; with bOnce the same script runs once however often it is asked.
        Public Sub RunScript(ByVal oPage As Page, ByVal sScript As String, ByVal bOnce As Boolean)
            Dim sKey As String = If(bOnce, sScript, Guid.NewGuid.ToString)
            ScriptManager.RegisterStartupScript(oPage, oPage.GetType, sKey, sScript & ";" & vbCrLf, True)
        End Sub
    End Class
End Namespace
