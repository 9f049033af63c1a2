Imports System.Globalization
Imports Cylaza.Sysatro.CAS.Domain
Imports Mono.Data.Sqlite

Namespace Cylaza.Sysatro.CAS.Core
    ' Store requisitions: a header (StoreReqMaster) and its items (StoreReqItem). Authorised is set by the
    ' authorisation screen of the larger program, not here.
    Public Class StoreRequisitionBLL
        ''' <summary>
        ''' The next number is one past the highest SrNo across all outlets and years, and 1 on an
        ''' empty table; with SrNo values up to 41 it gives 42. Nothing is reserved until a header
        ''' is inserted.
        ''' </summary>
        Public Function GetNewStoreRequisitionNo() As Long
            Return CLng(StoreDb.Query("SELECT IFNULL(MAX(SrNo), 0) + 1 FROM StoreReqMaster").Rows(0)(0))
        End Function

        Public Function GetStoreRequestsList(ByVal oSrDto As StoreRequisitionDto) As DataTable
            Return StoreDb.Query("SELECT ROW_NUMBER() OVER (ORDER BY m.StoreReqSlno) AS RowSlno, m.StoreReqSlno, m.SrNo, m.ReqUser, m.ReqTo, m.ReqType," &
                " m.ReqPriority AS ReqPriprity, m.ReqDate, m.StoreCode, IFNULL(s.StoreDesc, '') AS StoreDesc, m.PharmCode, IFNULL(p.PharmName, '') AS PharmDesc" &
                " FROM StoreReqMaster m LEFT JOIN Store s ON s.StoreCode = m.StoreCode LEFT JOIN Pharmacy p ON p.PharmCode = m.PharmCode" &
                " WHERE m.OutletCode = @p0 AND m.FinYear = @p1 AND m.Cancelled = 'N' AND (@p2 = '' OR m.StoreReqSlno = @p2) ORDER BY m.StoreReqSlno",
                oSrDto.outletCode, oSrDto.StoreReqFinYear, oSrDto.StoreReqSlno)
        End Function

        ''' <summary>
        ''' Items with SrcCancel 'C' are left out before numbering, so IndexSlno and RowSlno, which
        ''' are equal, run from 1 with no gaps.
        ''' </summary>
        Public Function GetRequestedItemList(ByVal oSrDto As StoreRequisitionDto) As DataTable
            Return StoreDb.Query("SELECT ROW_NUMBER() OVER (ORDER BY i.OrderNo) AS IndexSlno, ROW_NUMBER() OVER (ORDER BY i.OrderNo) AS RowSlno, i.SrcSlno, i.SrcCancel," &
                " i.OrderNo, i.ItemCode, IFNULL(t.ItemName, '') AS MedDesc, i.ReorderLevel, i.ReorderQty, i.ItemQty" &
                " FROM StoreReqItem i LEFT JOIN Item t ON t.ItemCode = i.ItemCode WHERE i.StoreReqSlno = @p0 AND i.SrcCancel <> 'C' ORDER BY i.OrderNo",
                oSrDto.StoreReqSlno)
        End Function

        Public Function InsertRequisitionRequest(ByVal oSrDto As StoreRequisitionDto) As Boolean
            Return SaveRequisition(oSrDto, "INSERT INTO StoreReqMaster (SrNo, OutletCode, FinYear, ReqType, ReqPriority, ReqTo, StoreCode, PharmCode, ReqUser, UserCode, ReqDate)" &
                " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10)")
        End Function

        Public Function UpdateRequisitionRequest(ByVal oSrDto As StoreRequisitionDto) As Boolean
            Return SaveRequisition(oSrDto, "UPDATE StoreReqMaster SET ReqType = @p3, ReqPriority = @p4, ReqTo = @p5, StoreCode = @p6, PharmCode = @p7," &
                " ReqUser = @p8, UserCode = @p9 WHERE StoreReqSlno = @p11")
        End Function

        ' The header and its items in one transaction; a quantity that is not a number, or a header that is not
        ' there to update, leaves nothing written.
        Private Function SaveRequisition(ByVal oSrDto As StoreRequisitionDto, ByVal sHeaderSql As String) As Boolean
            Try
                ' Every write below goes through oConn while oTrans is open, so leaving this block
                ' before Commit, by the early Return or by an exception, undoes all of them.
                Using oConn As SqliteConnection = StoreDb.Open(), oTrans As SqliteTransaction = oConn.BeginTransaction
                    With oSrDto
                        ' The financial year and the dd/MM/yyyy request date come from the
                        ' server's clock at save time, not from the DTO; the date is stored as
                        ' text in that fixed form.
                        If StoreDb.Command(oConn, sHeaderSql, .SrCode, .outletCode, New SettingsBLL().GetFinancialYear(Date.Now.Date), .StoreRqsType, .StoreReqPriority, .StoreRqtTo,
                            .StoreCode, .PharmCode, .StoreRqtBy, .UserCode, Date.Now.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture), .StoreReqSlno).ExecuteNonQuery() = 0 Then Return False
                    End With
                    ' A new header has StoreReqSlno "", so its id is read with last_insert_rowid
                    ' on the same connection straight after the insert; an existing header keeps
                    ' its own id.
                    Dim oSlno As Object = If(oSrDto.StoreReqSlno = "", StoreDb.Command(oConn, "SELECT last_insert_rowid()").ExecuteScalar, oSrDto.StoreReqSlno)
                    For Each oItem As StoreRequisItem In oSrDto.ReqStoreItem
                        ' Only digits and one decimal point are accepted: "2.5" parses, while
                        ' "1.2.3", a sign, a thousands separator or surrounding spaces throw and
                        ' land in the Catch.
                        Dim dQty As Decimal = Decimal.Parse(oItem.Srn_Qty, NumberStyles.AllowDecimalPoint, CultureInfo.InvariantCulture)
                        If oItem.DbSerialNo = "NIL" Then
                            ' OrderNo is one past the highest in this requisition, counting items
                            ' inserted earlier in this loop; the first item gets 1.
                            StoreDb.Command(oConn, "INSERT INTO StoreReqItem (StoreReqSlno, OrderNo, ItemCode, ReorderLevel, ReorderQty, ItemQty, SrcCancel)" &
                                " VALUES (@p0, (SELECT IFNULL(MAX(OrderNo), 0) + 1 FROM StoreReqItem WHERE StoreReqSlno = @p0), @p1, @p2, @p3, @p4, @p5)",
                                oSlno, oItem.Item_Code, oItem.ReoLevel, oItem.ReoQty, dQty, oItem.Src_Cancel).ExecuteNonQuery()
                        Else
                            ' The item is matched by SrcSlno within this requisition; an item
                            ' marked "C" is kept in the table but hidden by GetRequestedItemList.
                            StoreDb.Command(oConn, "UPDATE StoreReqItem SET ItemCode = @p1, ReorderLevel = @p2, ReorderQty = @p3, ItemQty = @p4, SrcCancel = @p5" &
                                " WHERE StoreReqSlno = @p0 AND SrcSlno = @p6",
                                oSlno, oItem.Item_Code, oItem.ReoLevel, oItem.ReoQty, dQty, oItem.Src_Cancel, oItem.DbSerialNo).ExecuteNonQuery()
                        End If
                    Next
                    oTrans.Commit()
                End Using
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ' True while the requisition is not yet authorised.
        Public Function CheckForIntentAuthentication(ByVal oSrDto As StoreRequisitionDto) As Boolean
            ' A requisition that does not exist also gives False, the same answer as an authorised
            ' one.
            Return CLng(StoreDb.Query("SELECT COUNT(*) FROM StoreReqMaster WHERE StoreReqSlno = @p0 AND Authorised = 'N'", oSrDto.StoreReqSlno).Rows(0)(0)) > 0
        End Function

        Public Function CancelRequisitionRequset(ByVal oSrDto As StoreRequisitionDto) As Boolean
            Using oConn As SqliteConnection = StoreDb.Open()
                ' The Cancelled = 'N' test makes a second cancel return False; authorisation is
                ' not checked here.
                Return StoreDb.Command(oConn, "UPDATE StoreReqMaster SET Cancelled = 'Y' WHERE StoreReqSlno = @p0 AND Cancelled = 'N'", oSrDto.StoreReqSlno).ExecuteNonQuery() > 0
            End Using
        End Function

        ' The numbers of the outlet's requisitions that wait for authorisation, comma separated.
        Public Function PendingStoreReqestMaster(ByVal sOutletCode As String) As String
            ' With none pending, GROUP_CONCAT gives NULL, which IFNULL turns into an empty string.
            Return StoreDb.Query("SELECT IFNULL(GROUP_CONCAT(SrNo), '') FROM StoreReqMaster WHERE OutletCode = @p0 AND Authorised = 'N' AND Cancelled = 'N'", sOutletCode).Rows(0)(0).ToString
        End Function
    End Class
End Namespace
