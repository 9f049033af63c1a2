Imports System.Data
Imports System.Data.SqlClient
Imports Cylaza.Sysatro.CAS.Core
Imports Cylaza.Sysatro.CAS.Domain
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.DBNull
Imports System.Web.Services
Imports System.Linq

''' <summary>
''' Code-behind for the store requisition page, which creates, edits and cancels requisitions for
''' the session's outlet. A new page object is built on each postback, so all state between requests
''' lives in hidden fields and view state. hdnPageState holds 'I' for insert or 'E' for edit,
''' hdnActionState holds the pending confirmation, hdnEdtDbSerialNo holds the stored requisition
''' being edited or cancelled, and each repeater row carries its values in hidden inputs.
''' </summary>
Public Class NS_StoreRequisition
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Page_Load calls this on every request, postbacks included, so the four client-side functions
    ''' run again against each freshly rendered page.
    ''' </summary>
    Public Sub ClientSideJavaScriptExecute()

        Dim oGenFunction As New GenFunction

        oGenFunction.RunScript(Me, " pageLoadBaseJquery();", False)
        oGenFunction.RunScript(Me, " ResetRepeater();", False)
        oGenFunction.RunScript(Me, "setPageNation();", False)
        oGenFunction.RunScript(Me, "keyCodeEnterFocusNext();", False)
    End Sub
    ''' <summary>
    ''' Fills the header for a new requisition and sets its keys. Each shown value is also copied
    ''' into a hidden field, because labels do not post back and SaveData reads hdnReqDocId. It is
    ''' called on first load and after each successful save or update, so a new document number is
    ''' fetched each time. Session("UserName") and Session("OutletCode") must be set; ToString on a
    ''' missing outlet code throws.
    ''' </summary>
    Public Sub LoadPageInitData()
        '-------------------------------------------------------------------------------------------
        Dim oStoreReqBLL As New StoreRequisitionBLL
        Dim oGentStore As New GeneralStoreBLL
        Dim oDataTable As New DataTable
        Dim sDocNo As String
        ' The number is fetched before anything is stored, and SaveData later sends this same
        ' value as SrCode.
        sDocNo = oStoreReqBLL.GetNewStoreRequisitionNo.ToString
        Me.div_lblDocId.InnerText = sDocNo
        Me.hdnReqDocId.Value = sDocNo
        Me.div_lblReqUser.InnerText = DirectCast(Session("UserName"), String)
        Me.hdnReqtBy.Value = DirectCast(Session("UserName"), String)
        ' This value is only for display: day/month/year with a 12-hour clock and AM/PM marker.
        ' InvariantCulture keeps the separators and the marker the same whatever the server's
        ' culture.
        Me.div_lblsysdate.InnerText = Date.Now.ToString("dd/MM/yyyy hh:mm:ss tt", Globalization.CultureInfo.InvariantCulture)
        Me.hdnOutletCode.Value = Session("OutletCode").ToString

        ' Only the first returned row is read, so an outlet code with no matching row throws here.
        oDataTable = oGentStore.GetOutlets(Session("OutletCode").ToString)
        Me.div_lblOutlet.InnerText = oDataTable.Rows(0)("OUC_DESC").ToString

        '-------------------------------------------------------------------------------------------
    End Sub
    ''' <summary>
    ''' Writes two plain HTML selects into div_SelReqFrom: a hidden pharmacy list and a visible
    ''' store list. These are not server controls, so the server never sees their selection. The
    ''' first code of each list is stored in hdnPharCode or hdnStoreCode as the default, and
    ''' anything the user picks must reach those hidden fields to count on save.
    ''' </summary>
    Public Sub LoadStorePharmacyList()
        '-------------------------------------------------------------------------------------------
        Dim oGenStoreBLL As New GeneralStoreBLL
        ' The flag lets only the first row's code become the default. It is set back to True
        ' before the store loop so that loop also records its first row.
        Dim bolValueOnce As Boolean = True
        ' The Mandatory and jumpFocusToNext classes and the tabindex values (5 for pharmacies, 6
        ' for stores) are hooks for the client scripts and keyboard order. Only one list is shown
        ' at a time.
        Dim sPharmList As String = "<select id='Sel_PharmacyList' class='input_allocate bedshift_popup_txt2 Mandatory jumpFocusToNext' style='display:none;' tabindex='5'>"
        Dim sStoreList As String = "<select id='Sel_StoreList' class='input_allocate bedshift_popup_txt2 Mandatory jumpFocusToNext'style='display:block;' tabindex='6'>"
        Dim oDtReader As DataTableReader

        ' CreateDataReader walks the returned DataTable in memory, with no live connection. An
        ' empty table leaves the select with no options and the hidden code unchanged.
        oDtReader = oGenStoreBLL.GetAllPharmacies.CreateDataReader
        While oDtReader.Read
            If bolValueOnce Then
                Me.hdnPharCode.Value = oDtReader("PharmCode")
                bolValueOnce = False
            End If
            ' Each row becomes one option, with the code as its value and the name as its visible
            ' text.
            sPharmList = sPharmList & "<option value='" & oDtReader("PharmCode") & "'>" & oDtReader("PharmName") & "</option>"
        End While
        sPharmList += "</select>"

        oDtReader = oGenStoreBLL.GetAllStores.CreateDataReader
        bolValueOnce = True
        While oDtReader.Read
            If bolValueOnce Then
                Me.hdnStoreCode.Value = oDtReader("StoreCode")
                bolValueOnce = False
            End If
            sStoreList = sStoreList & "<option value='" & oDtReader("StoreCode") & "'>" & oDtReader("StoreDesc") & "</option>"
        End While
        sStoreList += "</select>"
        ' Both selects go in together, and client script decides which one is shown. The hidden
        ' fields now hold the first pharmacy and the first store, whichever the request will use.
        Me.div_SelReqFrom.InnerHtml = sPharmList & sStoreList
        '-------------------------------------------------------------------------------------------
    End Sub
    ''' <summary>
    ''' Binds an empty table so the item repeater shows only its header and footer. The footer holds
    ''' the inputs that AddRow reads. The column names match the ones
    ''' RptrStoreRequestTable_ItemCommand and the history EditRow produce, so the repeater template
    ''' can bind any of these tables.
    ''' </summary>
    Public Sub initializeRepeater()
        Dim oDataTable As New DataTable

        oDataTable.Columns.Add("slno")
        oDataTable.Columns.Add("ItemSlno")
        oDataTable.Columns.Add("DbSerialNo")
        oDataTable.Columns.Add("ItemCancel")
        oDataTable.Columns.Add("ItemOrder")
        oDataTable.Columns.Add("MedCode")
        oDataTable.Columns.Add("MedName")
        oDataTable.Columns.Add("ReoLevel")
        oDataTable.Columns.Add("ReoQty")
        oDataTable.Columns.Add("Qty")

        Me.RptrStoreRequestTable.DataSource = oDataTable
        Me.RptrStoreRequestTable.DataBind()


    End Sub
    ''' <summary>
    ''' Loads the outlet's requisitions for the financial year of today's date into the history
    ''' repeater. It runs on first load, after every save button click and after a successful
    ''' cancellation, so the list reflects those changes.
    ''' </summary>
    Public Sub GetStoreRequisitionHistory()
        Dim oStoreRequisitionBLL As New StoreRequisitionBLL
        Dim oDataTable As New DataTable
        Dim oSrDTO As New StoreRequisitionDto
        Dim oSettings As New SettingsBLL

        oSrDTO.outletCode = Session("OutletCode").ToString
        oSrDTO.StoreReqFinYear = oSettings.GetFinancialYear(Date.Now.Date)
        oDataTable = oStoreRequisitionBLL.GetStoreRequestsList(oSrDTO)
        Me.RptrStoreReqHistory.DataSource = oDataTable
        Me.RptrStoreReqHistory.DataBind()

    End Sub
    ''' <summary>
    ''' Counts only the rows whose hdnItemCancel is not "C". Deleted rows stay in Items (hidden and
    ''' flagged), so a plain Items.Count would let a list of removed rows pass. For example, three
    ''' rows with two cancelled give a count of 1 and pass, while three rows all cancelled give 0
    ''' and show the warning.
    ''' </summary>
    Public Function ValidatePage() As Boolean
        Dim oGenFunction As New GenFunction

        If Me.RptrStoreRequestTable.Items.Cast(Of RepeaterItem).Count(Function(oItem) CType(oItem.FindControl("hdnItemCancel"), HtmlInputHidden).Value <> "C") < 1 Then
            oGenFunction.RunScript(Me, "ShowError('Warning','Add Item');", False)
            Return False
        Else
            Dim oStoreReqBLL As New StoreRequisitionBLL

            ' This runs only once at least one active item exists, just before the page is
            ' reported valid.
            oStoreReqBLL.PendingStoreReqestMaster(Session("OutletCode").ToString)
            ValidatePage = True
        End If

    End Function
    ''' <summary>
    ''' Builds the insert DTO from the hidden header fields, the session and every active repeater
    ''' row, then returns the BLL's result. hdnStoreCode and hdnPharCode are both sent whatever
    ''' hdnReqTo says, so the data layer must pick the one that applies. Session("UserCode") must be
    ''' set.
    ''' </summary>
    Public Function SaveData() As Boolean
        Dim oSrDTO As New StoreRequisitionDto
        Dim oStoreReqBLL As New StoreRequisitionBLL
        oSrDTO.SrCode = hdnReqDocId.Value
        oSrDTO.outletCode = Session("OutletCode").ToString
        oSrDTO.StoreRqsType = hdnReqType.Value
        oSrDTO.StoreReqPriority = hdnPriority.Value
        oSrDTO.StoreRqtBy = DirectCast(Session("UserName"), String)
        oSrDTO.StoreRqtTo = hdnReqTo.Value
        oSrDTO.StoreCode = hdnStoreCode.Value
        oSrDTO.PharmCode = hdnPharCode.Value
        '-------------------------------------------------
        oSrDTO.SrCode = Me.hdnReqDocId.Value
        oSrDTO.UserCode = Session("UserCode").ToString
        Dim iIndex As Integer
        For iIndex = 0 To Me.RptrStoreRequestTable.Items.Count - 1
            ' In insert mode nothing is stored yet, so a row the user removed is simply left out.
            If CType(Me.RptrStoreRequestTable.Items(iIndex).FindControl("hdnItemCancel"), HtmlInputHidden).Value = "C" Then Continue For
            Dim oSrItemDTO As New StoreRequisItem
            oSrItemDTO.Item_Code = CType(Me.RptrStoreRequestTable.Items(iIndex).FindControl("hdnMedCode"), HtmlInputHidden).Value
            oSrItemDTO.ReoLevel = CType(Me.RptrStoreRequestTable.Items(iIndex).FindControl("hdnReoLevel"), HtmlInputHidden).Value
            oSrItemDTO.ReoQty = CType(Me.RptrStoreRequestTable.Items(iIndex).FindControl("hdnReoQty"), HtmlInputHidden).Value
            oSrItemDTO.Srn_Qty = CType(Me.RptrStoreRequestTable.Items(iIndex).FindControl("hdnQty"), HtmlInputHidden).Value
            oSrDTO.ReqStoreItem.Add(oSrItemDTO)
        Next

        SaveData = oStoreReqBLL.InsertRequisitionRequest(oSrDTO)

    End Function

    ''' <summary>
    ''' Edit-mode counterpart of SaveData. It is keyed by hdnEdtDbSerialNo, which the history
    ''' EditRow sets. It re-reads the stored requisition so the original requester is kept rather
    ''' than the current user, and it also sends stored rows that were removed so the BLL can mark
    ''' them cancelled.
    ''' </summary>
    Public Function UpdateDate() As Boolean
        Dim oSrDTO As New StoreRequisitionDto
        Dim oStoreReqBLL As New StoreRequisitionBLL
        oSrDTO.StoreReqSlno = Me.hdnEdtDbSerialNo.Value
        oSrDTO.outletCode = Session("OutletCode").ToString
        oSrDTO.StoreRqsType = hdnReqType.Value
        oSrDTO.StoreReqPriority = hdnPriority.Value
        Dim oReqLookup As New StoreRequisitionDto
        Dim oSettings As New SettingsBLL
        oReqLookup.StoreReqSlno = oSrDTO.StoreReqSlno
        oReqLookup.outletCode = oSrDTO.outletCode
        ' The lookup uses the current financial year, so a requisition that is not in this year's
        ' list returns no rows and the Rows(0) read below throws.
        oReqLookup.StoreReqFinYear = oSettings.GetFinancialYear(Date.Now.Date)
        Dim oDtStoredReq As DataTable = oStoreReqBLL.GetStoreRequestsList(oReqLookup)
        oSrDTO.StoreRqtBy = oDtStoredReq.Rows(0)("ReqUser").ToString
        oSrDTO.StoreRqtTo = hdnReqTo.Value
        oSrDTO.StoreCode = hdnStoreCode.Value
        oSrDTO.PharmCode = hdnPharCode.Value

        oSrDTO.SrCode = Me.hdnReqDocId.Value
        '-------------------------------------------------
        oSrDTO.UserCode = Session("UserCode").ToString
        Dim iIndex As Integer
        For iIndex = 0 To Me.RptrStoreRequestTable.Items.Count - 1
            ' A row is skipped only if it is both cancelled and still has the "NIL" serial that
            ' ClearTxt gives footer entries, meaning it was added and removed during this edit.
            ' For example, a cancelled row with serial NIL is dropped, while a cancelled row with
            ' a stored serial such as 12 is sent with Src_Cancel "C".
            If CType(Me.RptrStoreRequestTable.Items(iIndex).FindControl("hdnItemCancel"), HtmlInputHidden).Value = "C" And CType(Me.RptrStoreRequestTable.Items(iIndex).FindControl("hdnDBSerialNo"), HtmlInputHidden).Value = "NIL" Then Continue For
            Dim oSrItemDTO As New StoreRequisItem
            oSrItemDTO.DbSerialNo = CType(Me.RptrStoreRequestTable.Items(iIndex).FindControl("hdnDBSerialNo"), HtmlInputHidden).Value
            oSrItemDTO.SrItem_Order = CType(Me.RptrStoreRequestTable.Items(iIndex).FindControl("hdnItemOrder"), HtmlInputHidden).Value
            oSrItemDTO.Src_Cancel = CType(Me.RptrStoreRequestTable.Items(iIndex).FindControl("hdnItemCancel"), HtmlInputHidden).Value
            oSrItemDTO.Item_Code = CType(Me.RptrStoreRequestTable.Items(iIndex).FindControl("hdnMedCode"), HtmlInputHidden).Value
            oSrItemDTO.ReoLevel = CType(Me.RptrStoreRequestTable.Items(iIndex).FindControl("hdnReoLevel"), HtmlInputHidden).Value
            oSrItemDTO.ReoQty = CType(Me.RptrStoreRequestTable.Items(iIndex).FindControl("hdnReoQty"), HtmlInputHidden).Value
            oSrItemDTO.Srn_Qty = CType(Me.RptrStoreRequestTable.Items(iIndex).FindControl("hdnQty"), HtmlInputHidden).Value
            oSrDTO.ReqStoreItem.Add(oSrItemDTO)
        Next

        UpdateDate = oStoreReqBLL.UpdateRequisitionRequest(oSrDTO)
    End Function
    ''' <summary>
    ''' SaveButton_Click reads hdnPageState to choose between SaveData ('I') and UpdateDate ('E').
    ''' The history EditRow sets 'E', and this sets it back after a successful save or update.
    ''' </summary>
    Public Sub pageStateInsert()

        Me.hdnPageState.Value = "I"       'Page State Property Changed to Insert Data

    End Sub
    ''' <summary>
    ''' Registers a jQuery snippet that fills #divMessage, or clears and hides it when the message
    ''' is empty. The message is placed inside a single-quoted script string as given.
    ''' </summary>
    Private Sub ShowMessage(ByVal sMessage As String, Optional ByVal bAutoHide As Boolean = True)

        Dim sScript As String

        If sMessage = "" Then     'Reset Message and Hides the Message Container
            sScript = "$('#divMessage').html('').hide();"
        Else      'An error occures;, error message displayed by container
            sScript = "$('#divMessage').html('" & sMessage & "');$('#divMessage').show();"

            ' With auto-hide the box stays visible for 4000 ms and then fades out. Callers pass
            ' False when the user must have time to read the message.
            If bAutoHide = True Then      'Hides the Message container with some delay in time
                sScript += "$('#divMessage').delay(4000).fadeOut('slow');"
            End If
        End If

        ' The key is the current time to the second plus a random value. RegisterClientScriptBlock
        ' ignores a second block with the same type and key, so a timestamp alone would drop a
        ' second message shown within the same second.
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType, DateTime.Now.ToString("yyyyMMddHHmmss") & CStr(Rnd(500)), sScript, True)

    End Sub

    ''' <summary>
    ''' Runs after the user confirms the cancel prompt raised by the history DeleteRow, using the
    ''' serial that handler left in hdnEdtDbSerialNo. If the requisition fails the authentication
    ''' check, it is not cancelled. If cancelling works, history is reloaded and the client view is
    ''' switched. Any exception gives the same generic error and returns False.
    ''' </summary>
    Private Function CancelMasterListEntry() As Boolean

        Try

            Dim oMain As New StoreRequisitionBLL
            Dim oSDDto As New StoreRequisitionDto
            oSDDto.StoreReqSlno = Me.hdnEdtDbSerialNo.Value.Trim
            If oMain.CheckForIntentAuthentication(oSDDto) = False Then      'User Should Not Be Able To Edit An Item Which Is Already Been Authenticated
                ShowMessage("Cannot Edit Entry, Check Authentication Status")    'show error message and exit
                CancelMasterListEntry = False
                Exit Function
            End If
            If oMain.CancelRequisitionRequset(oSDDto) = True Then
                ShowMessage("Entry Cancelled")
                GetStoreRequisitionHistory()
                Dim oGenFunction As New GenFunction
                oGenFunction.RunScript(Me, "ChagePageView()", False)
                CancelMasterListEntry = True
            Else
                ShowMessage("Error on Cancelling Entry")
                CancelMasterListEntry = False
            End If
        Catch ex As Exception
            ShowMessage("Error on Cancelling Entry")
            CancelMasterListEntry = False
        End Try

    End Function
    ''' <summary>
    ''' Data is loaded only on the first request. On postbacks the repeaters and hidden fields are
    ''' restored from view state and posted values, and reloading here would wipe the user's unsaved
    ''' rows.
    ''' </summary>
    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        If Not IsPostBack Then 'execute for the first runtime execution
            Call LoadPageInitData()
            Call LoadStorePharmacyList()
            Call initializeRepeater()
            Call GetStoreRequisitionHistory()
        End If
        Call ClientSideJavaScriptExecute()

    End Sub
    ''' <summary>
    ''' The item repeater has no server-side store between postbacks. Each command rebuilds a
    ''' DataTable from the hidden inputs in every repeater item, changes it and binds it again. The
    ''' entry inputs (txt_MedList, txt_Qty and the hidFooter fields) are found under the first child
    ''' of the repeater's last control, and the code treats that as the footer.
    ''' </summary>
    Protected Sub RptrStoreRequestTable_ItemCommand(source As Object, e As RepeaterCommandEventArgs) Handles RptrStoreRequestTable.ItemCommand
        Dim odataTable As New DataTable
        Dim oRow As DataRow
        Dim i, k, j As Integer
        Dim iSlno, iListSlno As Integer
        Dim oGenFunction As New GenFunction
        iSlno = 0
        iListSlno = 0
        odataTable.Columns.Add("slno")
        odataTable.Columns.Add("ItemSlno")
        odataTable.Columns.Add("DbSerialNo")
        odataTable.Columns.Add("ItemOrder")
        odataTable.Columns.Add("ItemCancel")
        odataTable.Columns.Add("MedCode")
        odataTable.Columns.Add("MedName")
        odataTable.Columns.Add("ReoLevel")
        odataTable.Columns.Add("ReoQty")
        odataTable.Columns.Add("Qty")

        Select Case e.CommandName
            Case "AddRow"
                '---------------------------------------------------------------
                With Me.RptrStoreRequestTable.Controls(Me.RptrStoreRequestTable.Controls.Count - 1).Controls(0)
                    If CType(.FindControl("txt_MedList"), HtmlInputText).Value.Length = 0 Or _
                    CType(.FindControl("hdnFooterMedCode"), HtmlInputHidden).Value.Length = 0 Then
                        oGenFunction.RunScript(Me, "ShowError('Warning','Item, Medicine not selected');", False)
                        CType(.FindControl("txt_MedList"), HtmlInputText).Focus()
                        oGenFunction.RunScript(Me, "ResetRepeater()", False)
                        Exit Sub
                    End If
                    If CType(.FindControl("txt_Qty"), HtmlInputText).Value.Length = 0 Then
                        oGenFunction.RunScript(Me, "ShowError('Warning','Qty Value Missing');", False)
                        CType(.FindControl("txt_Qty"), HtmlInputText).Focus()
                        oGenFunction.RunScript(Me, "ResetRepeater()", False)
                        Exit Sub
                    End If
                End With
                '---------------------------------------------------------------
                With Me.RptrStoreRequestTable
                    ' Every current item goes back into the table in display order, cancelled ones
                    ' included. slno is renumbered 1..n, and ItemSlno keeps each row's own id.
                    odataTable.Clear()
                    For i = 0 To Me.RptrStoreRequestTable.Items.Count - 1
                        oRow = odataTable.NewRow

                        iSlno = iSlno + 1
                        oRow("slno") = iSlno
                        oRow("ItemSlno") = CType(.Items(i).FindControl("hdnItemId"), HtmlInputHidden).Value
                        oRow("DbSerialNo") = CType(.Items(i).FindControl("hdnDBSerialNo"), HtmlInputHidden).Value
                        oRow("ItemCancel") = CType(.Items(i).FindControl("hdnItemCancel"), HtmlInputHidden).Value
                        oRow("ItemOrder") = CType(.Items(i).FindControl("hdnItemOrder"), HtmlInputHidden).Value
                        oRow("MedCode") = CType(.Items(i).FindControl("hdnMedCode"), HtmlInputHidden).Value
                        oRow("MedName") = CType(.Items(i).FindControl("hdnMedName"), HtmlInputHidden).Value
                        oRow("ReoLevel") = CType(.Items(i).FindControl("hdnReoLevel"), HtmlInputHidden).Value
                        oRow("ReoQty") = CType(.Items(i).FindControl("hdnReoQty"), HtmlInputHidden).Value
                        oRow("Qty") = CType(.Items(i).FindControl("hdnQty"), HtmlInputHidden).Value

                        ' After the loop this holds the ItemSlno of the last row, and a new item's
                        ' id is built from it. CType throws if that hidden value is empty or not a
                        ' number.
                        iListSlno = CType(oRow("ItemSlno"), Integer)

                        odataTable.Rows.Add(oRow)
                    Next
                End With
                '---------------------------------------------------------------
                '----------------------------------
                With Me.RptrStoreRequestTable.Controls(Me.RptrStoreRequestTable.Controls.Count - 1).Controls(0)
                    ' Three outcomes. If the footer carries an ItemSlno (set by EditRow), the
                    ' matching existing row is taken and overwritten below. Otherwise, if no
                    ' active row has this medicine code, a new row is made. Otherwise the
                    ' duplicate is refused. Cancelled rows with the same code do not block
                    ' re-adding.
                    If (odataTable.Select("ItemSlno='" & CType(.FindControl("hidFootItemSlno"), HtmlInputHidden).Value & "'")).Count <> 0 Then
                        oRow = (odataTable.Select("ItemSlno='" & CType(.FindControl("hidFootItemSlno"), HtmlInputHidden).Value & "'")).FirstOrDefault
                    ElseIf (odataTable.Select("MedCode='" & CType(.FindControl("hdnFooterMedCode"), HtmlInputHidden).Value & "' AND ItemCancel <> 'C'")).Count = 0 Then 'Adding of Fresh Item
                        oRow = odataTable.NewRow
                        iSlno = iSlno + 1
                        ' DataTable column lookup ignores case when names are unique, so "SlNo"
                        ' writes the "slno" column.
                        oRow("SlNo") = iSlno
                        ' For example, if the last row's ItemSlno is 3, the new row gets 4.
                        oRow("ItemSlno") = iListSlno + 1

                    Else 'preventing the entry of same item many times
                        oGenFunction.RunScript(Me, "ShowError('Warning','Request Already Added');", False)
                        CType(.FindControl("txt_MedList"), HtmlInputText).Focus()
                        oGenFunction.RunScript(Me, "ResetRepeater()", False)
                        Exit Sub
                    End If
                    '------------------------------------
                    oRow("DbSerialNo") = CType(.FindControl("hidFooterDbSerialNo"), HtmlInputHidden).Value
                    oRow("ItemOrder") = CType(.FindControl("hidFooterItemOrder"), HtmlInputHidden).Value
                    oRow("ItemCancel") = CType(.FindControl("hidFooterItemCancel"), HtmlInputHidden).Value
                    oRow("MedCode") = CType(.FindControl("hdnFooterMedCode"), HtmlInputHidden).Value
                    oRow("MedName") = CType(.FindControl("txt_MedList"), HtmlInputText).Value
                    oRow("ReoLevel") = CType(.FindControl("txt_ReqLevel"), HtmlInputText).Value
                    oRow("ReoQty") = CType(.FindControl("txt_ReoQty"), HtmlInputText).Value
                    oRow("Qty") = CType(.FindControl("txt_Qty"), HtmlInputText).Value
                    ' CHECKED FOR UPDATED IN ITEM LDR LIST
                    If (odataTable.Select("MedCode='" & CType(.FindControl("hdnFooterMedCode"), HtmlInputHidden).Value & "' AND ItemCancel <> 'C'")).Count = 0 Then odataTable.Rows.Add(oRow)
                End With
                '---------------------------------------------------------------
                '-------------------------------------------!
                'Code To Disable the 'Requisition Type'
                Me.sel_ReqTyle.Disabled = True
                'Code To Disable the 'Requisition To'
                Me.Sel_ReqTo.Disabled = True
                ' Once an item exists, the type, destination, priority and source choices are
                ' locked so the list cannot change to a different kind of requisition.
                ' SaveButton_Click unlocks the three selects after a successful save or update.
                Me.Sel_Priority.Disabled = True
                oGenFunction.RunScript(Me, "disableReqFromList();", False)

                '-------------------------------------------!
                'Populating DatTable to Repeater 
                odataTable.AcceptChanges()
                Me.RptrStoreRequestTable.DataSource = odataTable
                Me.RptrStoreRequestTable.DataBind()
                ' Binding again recreates every item with fresh hidden inputs, which carry the new
                ' list to the next postback. Focus then returns to the footer's medicine input for
                ' the next entry.
                Me.RptrStoreRequestTable.Controls(Me.RptrStoreRequestTable.Controls.Count - 1).Controls(0).FindControl("txt_MedList").Focus()
            ' Leaves the list unchanged. It finds the row whose hdnItemId equals the command
            ' argument and copies its values into the footer. Putting its id into hidFootItemSlno
            ' is what makes the next AddRow update that row in place instead of appending one.
            Case "EditRow"
                odataTable.Clear()
                With Me.RptrStoreRequestTable
                    'looping to datatable
                    For j = 0 To Me.RptrStoreRequestTable.Items.Count - 1
                        If e.CommandArgument = CType(.Items(j).FindControl("hdnItemId"), HtmlInputHidden).Value Then
                            With Me.RptrStoreRequestTable.Controls(Me.RptrStoreRequestTable.Controls.Count - 1).Controls(0)
                                CType(.FindControl("hidFootItemSlno"), HtmlInputHidden).Value = _
                                CType(Me.RptrStoreRequestTable.Items(j).FindControl("hdnItemId"), HtmlInputHidden).Value
                                CType(.FindControl("hidFooterDbSerialNo"), HtmlInputHidden).Value = _
                                CType(Me.RptrStoreRequestTable.Items(j).FindControl("hdnDBSerialNo"), HtmlInputHidden).Value
                                CType(.FindControl("hidFooterItemCancel"), HtmlInputHidden).Value = _
                                CType(Me.RptrStoreRequestTable.Items(j).FindControl("hdnItemCancel"), HtmlInputHidden).Value
                                CType(.FindControl("hidFooterItemOrder"), HtmlInputHidden).Value = _
                                CType(Me.RptrStoreRequestTable.Items(j).FindControl("hdnItemOrder"), HtmlInputHidden).Value

                                CType(.FindControl("txt_MedList"), HtmlInputText).Value = CType(Me.RptrStoreRequestTable.Items(j).FindControl("hdnMedName"), HtmlInputHidden).Value
                                CType(.FindControl("hdnFooterMedCode"), HtmlInputHidden).Value = CType(Me.RptrStoreRequestTable.Items(j).FindControl("hdnMedCode"), HtmlInputHidden).Value
                                CType(.FindControl("txt_ReqLevel"), HtmlInputText).Value = CType(Me.RptrStoreRequestTable.Items(j).FindControl("hdnReoLevel"), HtmlInputHidden).Value
                                CType(.FindControl("txt_ReoQty"), HtmlInputText).Value = CType(Me.RptrStoreRequestTable.Items(j).FindControl("hdnReoQty"), HtmlInputHidden).Value
                                CType(.FindControl("txt_Qty"), HtmlInputText).Value = CType(Me.RptrStoreRequestTable.Items(j).FindControl("hdnQty"), HtmlInputHidden).Value
                            End With
                        End If
                    Next
                End With
            ' Soft delete: the row stays and is flagged "C". ItemDataBound then hides it, SaveData
            ' leaves it out, and UpdateDate sends it as cancelled if it was already stored. If no
            ' row has the given ItemSlno, FirstOrDefault returns Nothing and the flag assignment
            ' throws.
            Case "DeleteRow"
                With Me.RptrStoreRequestTable
                    'looping to datatable
                    odataTable.Clear()
                    For k = 0 To Me.RptrStoreRequestTable.Items.Count - 1
                        oRow = odataTable.NewRow

                        iSlno = iSlno + 1
                        oRow("slno") = iSlno
                        oRow("ItemSlno") = CType(.Items(k).FindControl("hdnItemId"), HtmlInputHidden).Value
                        oRow("DbSerialNo") = CType(.Items(k).FindControl("hdnDBSerialNo"), HtmlInputHidden).Value
                        oRow("ItemCancel") = CType(.Items(k).FindControl("hdnItemCancel"), HtmlInputHidden).Value
                        oRow("ItemOrder") = CType(.Items(k).FindControl("hdnItemOrder"), HtmlInputHidden).Value
                        oRow("MedCode") = CType(.Items(k).FindControl("hdnMedCode"), HtmlInputHidden).Value
                        oRow("MedName") = CType(.Items(k).FindControl("hdnMedName"), HtmlInputHidden).Value
                        oRow("ReoLevel") = CType(.Items(k).FindControl("hdnReoLevel"), HtmlInputHidden).Value
                        oRow("ReoQty") = CType(.Items(k).FindControl("hdnReoQty"), HtmlInputHidden).Value
                        oRow("Qty") = CType(.Items(k).FindControl("hdnQty"), HtmlInputHidden).Value
                        odataTable.Rows.Add(oRow)
                    Next
                End With
                oRow = odataTable.Select("ItemSlno='" & e.CommandArgument.ToString & "'").FirstOrDefault
                oRow("ItemCancel") = "C"
                odataTable.AcceptChanges()
                Me.RptrStoreRequestTable.DataSource = odataTable
                Me.RptrStoreRequestTable.DataBind()
            ' Empties the footer. "NIL" goes into the serial field so the next item added from
            ' here counts as not yet stored.
            Case "ClearTxt"
                With Me.RptrStoreRequestTable.Controls(Me.RptrStoreRequestTable.Controls.Count - 1).Controls(0)
                    CType(.FindControl("hidFootItemSlno"), HtmlInputHidden).Value = ""
                    CType(.FindControl("hidFooterDbSerialNo"), HtmlInputHidden).Value = "NIL"
                    CType(.FindControl("hidFooterItemCancel"), HtmlInputHidden).Value = ""
                    CType(.FindControl("HidFooterItemOrder"), HtmlInputHidden).Value = ""

                    CType(.FindControl("txt_MedList"), HtmlInputText).Value = ""
                    CType(.FindControl("hdnFooterMedCode"), HtmlInputHidden).Value = ""
                    CType(.FindControl("txt_ReqLevel"), HtmlInputText).Value = ""
                    CType(.FindControl("txt_ReoQty"), HtmlInputText).Value = ""
                    CType(.FindControl("txt_Qty"), HtmlInputText).Value = ""
                End With
        End Select
        ' These client calls run after every command, including the early exits above that queued
        ' their own reset. Items.Count includes hidden cancelled rows, so the source list stays
        ' locked even when every row has been removed.
        oGenFunction.RunScript(Me, "ResetRepeater()", False)
        If Me.RptrStoreRequestTable.Items.Count > 0 Then
            oGenFunction.RunScript(Me, "disableReqFromList();", False)
        End If
        oGenFunction.RunScript(Me, "$('#RptrStoreRequestTable_txt_MedList').focus();", False)
        oGenFunction.RunScript(Me, "ReqTypeCheck();", False)
    End Sub
    ''' <summary>
    ''' Only data rows can be hidden; the header and footer are never hidden. A hidden cancelled row
    ''' stays in Items with its flag, so later rebuilds and the save loops still see it. The
    ''' ResetRepeater call is queued once for every bound item, header and footer included.
    ''' </summary>
    Protected Sub RptrStoreRequestTable_ItemDataBound(sender As Object, e As System.Web.UI.WebControls.RepeaterItemEventArgs) Handles RptrStoreRequestTable.ItemDataBound

        If e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem Then

            If CType(e.Item.FindControl("hdnItemCancel"), HtmlInputHidden).Value = "C" Then e.Item.Visible = False

        End If
        Dim oGenFunction As New GenFunction
        oGenFunction.RunScript(Me, "ResetRepeater()", False)

    End Sub
    ''' <summary>
    ''' EditRow loads a stored requisition into the entry area and switches the page to edit mode.
    ''' DeleteRow only records its target and asks for confirmation, and the actual cancelling
    ''' happens in MsgButton_Click.
    ''' </summary>
    Protected Sub RptrStoreReqHistory_ItemCommand(source As Object, e As System.Web.UI.WebControls.RepeaterCommandEventArgs) Handles RptrStoreReqHistory.ItemCommand

        Select Case e.CommandName
            Case "EditRow"
                '-------------------------------------------------
                Dim oStoreReqBLL As New StoreRequisitionBLL
                Dim oDataTable As New DataTable
                Dim oDtItemList As New DataTable
                Dim oSrDTO As New StoreRequisitionDto
                Dim oSettings As New SettingsBLL
                oSrDTO.StoreReqSlno = e.CommandArgument.ToString
                '-------------------------------------------------If Has Intent Status Changes
                If oStoreReqBLL.CheckForIntentAuthentication(oSrDTO) = False Then Call ShowMessage("Cannot Edit Entry, Check Authentication Status", False) : Exit Sub
                Me.hdnPageState.Value = "E"
                '------------------------------------------------
                oSrDTO.outletCode = CType(Session("OutletCode"), String)
                oSrDTO.StoreReqFinYear = oSettings.GetFinancialYear(Date.Now.Date)
                ' The serial, outlet and current financial year select one requisition. Only row 0
                ' is read for the header, so an empty result throws.
                oDataTable = oStoreReqBLL.GetStoreRequestsList(oSrDTO)

                ' GETTING SRC SERIAL NO IN ORDER TO REFELECT IN REPEATER           
                Me.hdnReqDocId.Value = oDataTable.Rows(0)("SrNo")
                Me.div_lblDocId.InnerText = oDataTable.Rows(0)("SrNo")

                Me.hdnReqType.Value = oDataTable.Rows(0)("ReqType")
                ' The selects are set by index, so this depends on the option order: 'P' and 'H'
                ' are the first options, and any other value maps to the second.
                If Me.hdnReqType.Value = "P" Then
                    sel_ReqTyle.SelectedIndex = 0
                Else
                    sel_ReqTyle.SelectedIndex = 1
                End If
                Me.sel_ReqTyle.Disabled = True

                Me.hdnReqtBy.Value = oDataTable.Rows(0)("ReqUser")
                Me.div_lblReqUser.InnerText = oDataTable.Rows(0)("ReqUser")
                '--------------------------------------------
                Me.hdnPriority.Value = oDataTable.Rows(0)("ReqPriprity")

                If Me.hdnPriority.Value = "H" Then
                    Me.Sel_Priority.SelectedIndex = 0
                Else
                    Me.Sel_Priority.SelectedIndex = 1
                End If

                '--------------------------------------------
                Me.hdnReqTo.Value = oDataTable.Rows(0)("ReqTo")

                ' 'S' means a store source; any other value is treated as a pharmacy. The source
                ' list is replaced by plain description text so it cannot be changed, and the
                ' matching hidden code keeps the value that UpdateDate sends.
                If Me.hdnReqTo.Value = "S" Then
                    Me.Sel_ReqTo.Disabled = True
                    Me.div_reqFrom.InnerText = "Requisition From (Store)"
                    Me.hdnStoreCode.Value = oDataTable.Rows(0)("StoreCode")
                    Me.div_SelReqFrom.InnerHtml = ""
                    Me.div_SelReqFrom.InnerText = oDataTable.Rows(0)("StoreDesc")
                Else

                    Me.Sel_ReqTo.SelectedIndex = 1
                    Me.div_reqFrom.InnerText = "Requisition From (Pharmacy)"
                    Me.hdnPharCode.Value = oDataTable.Rows(0)("PharmCode")
                    Me.div_SelReqFrom.InnerHtml = ""
                    Me.div_SelReqFrom.InnerText = oDataTable.Rows(0)("PharmDesc")

                End If
                ' UpdateDate uses this as the update key and re-reads the requisition with it.
                Me.hdnEdtDbSerialNo.Value = oDataTable.Rows(0)("StoreReqSlno")

                oDtItemList = oStoreReqBLL.GetRequestedItemList(oSrDTO)
                ' Renames the BLL's item columns to the names the repeater template and
                ' ItemCommand use. Each rename throws if the BLL does not return that column.
                oDtItemList.Columns("IndexSlno").ColumnName = "Slno"
                oDtItemList.Columns("RowSlno").ColumnName = "ItemSlno"
                oDtItemList.Columns("SrcSlno").ColumnName = "DbSerialNo"
                oDtItemList.Columns("SrcCancel").ColumnName = "ItemCancel"
                oDtItemList.Columns("OrderNo").ColumnName = "ItemOrder"

                oDtItemList.Columns("ItemCode").ColumnName = "MedCode"
                oDtItemList.Columns("MedDesc").ColumnName = "MedName"
                oDtItemList.Columns("ReorderLevel").ColumnName = "ReoLevel"
                oDtItemList.Columns("ReorderQty").ColumnName = "ReoQty"
                oDtItemList.Columns("ItemQty").ColumnName = "Qty"
                Dim oGenFunction As New GenFunction
                Call oGenFunction.RunScript(Me, "changeToPageLoadView()", False)

                Me.RptrStoreRequestTable.DataSource = oDtItemList
                Me.RptrStoreRequestTable.DataBind()
            Case "DeleteRow"
                Dim oGenFunction As New GenFunction
                ' The serial and the action name are kept in hidden fields because the
                ' confirmation comes back as a separate postback through MsgButton. UserMsgBox
                ' shows the prompt with the serial in its text.
                Me.hdnEdtDbSerialNo.Value = e.CommandArgument.ToString
                Me.hdnActionState.Value = "CancelMasterEntry"
                oGenFunction.RunScript(Me, "UserMsgBox('Cancel Entry SerialNo:" & Me.hdnEdtDbSerialNo.Value & "','Cancel Operation')", False)
        End Select
    End Sub
    ''' <summary>
    ''' Validates first, then branches on hdnPageState. A state other than 'I' or 'E' does nothing.
    ''' After a successful save or update, the list and header are reset for a new document and the
    ''' selects are unlocked. History is reloaded in every case, even when validation fails.
    ''' </summary>
    Protected Sub SaveButton_Click(sender As Object, e As EventArgs) Handles SaveButton.Click
        If ValidatePage() = True Then
            If Me.hdnPageState.Value = "I" Then
                If SaveData() = True Then
                    Call initializeRepeater()
                    Call LoadPageInitData()
                    Call ShowMessage("Data Saved", True)
                    Call pageStateInsert()
                    Me.sel_ReqTyle.Disabled = False
                    Me.Sel_ReqTo.Disabled = False
                    Me.Sel_Priority.Disabled = False
                Else
                    Call ShowMessage("Error Cannot Save", True)
                End If
            ElseIf Me.hdnPageState.Value = "E" Then
                If UpdateDate() = True Then
                    Call initializeRepeater()
                    Call LoadPageInitData()
                    Call ShowMessage("Data Updated", True)
                    Call pageStateInsert()
                    Me.sel_ReqTyle.Disabled = False
                    Me.Sel_ReqTo.Disabled = False
                    Me.Sel_Priority.Disabled = False
                Else
                    Call ShowMessage("Error Cannot Update", True)
                End If
            End If
        End If
        Call GetStoreRequisitionHistory()
    End Sub
    ''' <summary>
    ''' Only the "CancelMasterEntry" action is handled, and hdnActionState is not cleared here, so
    ''' it keeps that value until something else sets it.
    ''' </summary>
    Protected Sub MsgButton_Click(sender As Object, e As EventArgs) Handles MsgButton.Click

        If Me.hdnActionState.Value = "CancelMasterEntry" Then       'Delete Master Entry
            Call CancelMasterListEntry()
        End If
    End Sub
    ''' <summary>
    ''' Page method called from client script without a postback. It returns the XML of a DataSet
    ''' holding one row with ReorderLevel and ReorderQty. An empty value or a missing row gives "0"
    ''' for both, for example an item with no record returns 0 and 0. Any exception returns Nothing.
    ''' </summary>
    <System.Web.Services.WebMethod()> _
    Public Shared Function GetReorderLevel(ByVal itemCode As String, ByVal outletCode As String) As String

        Try
            Dim oGeneralStoreBLL As New GeneralStoreBLL

            Dim oDT As DataTable
            oDT = oGeneralStoreBLL.GetReorderLevel(itemCode, outletCode)
            Dim drReorderLevel As DataRow
            Dim dsReorderLevel As New DataSet
            Dim dtReorderLevel As New DataTable
            dtReorderLevel.Columns.Add("ReorderLevel")
            dtReorderLevel.Columns.Add("ReorderQty")

            drReorderLevel = dtReorderLevel.NewRow
            If oDT.Rows.Count <> 0 Then
                ' "Reorderlevel" still writes the "ReorderLevel" column, because DataTable column
                ' lookup ignores case when names are unique.
                If Not oDT.Rows(0).Item("ITN_REMINLVL") = "" Then drReorderLevel("Reorderlevel") = oDT.Rows(0).Item("ITN_REMINLVL") Else drReorderLevel("Reorderlevel") = "0"
                If Not oDT.Rows(0).Item("ITN_REORDERQTY") = "" Then drReorderLevel("ReorderQty") = oDT.Rows(0).Item("ITN_REORDERQTY") Else drReorderLevel("ReorderQty") = "0"
            Else
                drReorderLevel("Reorderlevel") = "0"
                drReorderLevel("ReorderQty") = "0"
            End If
            dtReorderLevel.Rows.Add(drReorderLevel)
            dsReorderLevel.Tables.Add(dtReorderLevel)
            ' The table and DataSet were never named, so the XML uses their default names around
            ' the one row.
            Return dsReorderLevel.GetXml

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

End Class
