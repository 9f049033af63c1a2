Namespace Cylaza.Sysatro.CAS.Domain
    ' A store requisition: its header and the items that it asks for.
    Public Class StoreRequisitionDto
        Public Property StoreReqSlno As String = ""
        Public Property SrCode As String
        Public Property outletCode As String
        Public Property StoreReqFinYear As String
        Public Property StoreRqsType As String
        Public Property StoreReqPriority As String
        Public Property StoreRqtBy As String
        Public Property StoreRqtTo As String
        Public Property StoreCode As String
        Public Property PharmCode As String
        Public Property UserCode As String
        Public Property ReqStoreItem As New List(Of StoreRequisItem)
    End Class

    ' One item of a requisition; DbSerialNo "NIL" is an item that is not saved yet, Src_Cancel "C" a cancelled one.
    Public Class StoreRequisItem
        Public Property DbSerialNo As String = "NIL"
        Public Property SrItem_Order As String
        Public Property Src_Cancel As String = ""
        Public Property Item_Code As String
        Public Property ReoLevel As String
        Public Property ReoQty As String
        Public Property Srn_Qty As String
    End Class
End Namespace
