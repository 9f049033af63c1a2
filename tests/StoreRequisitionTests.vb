Imports System.IO
Imports System.Text.RegularExpressions
Imports Cylaza.Sysatro.CAS.Core

' The page's jobs through the served site, as a browser sends them, then the rules that they rest on.
<TestFixture>
Public Class StoreRequisitionTests
    ''' <summary>
    ''' These are the names that the page's autocomplete would show; AddItem posts them with the
    ''' matching codes ITM001 and ITM002.
    ''' </summary>
    Private Const Paracetamol As String = "Paracetamol 500mg Tablet"
    Private Const Amoxicillin As String = "Amoxicillin 250mg Capsule"

    ''' <summary>
    ''' Counts the headers of every outlet and year, so an unchanged count shows that a refused save
    ''' wrote no header.
    ''' </summary>
    Private Shared Function MasterCount() As Long
        Return CLng(PageClient.Execute("SELECT COUNT(*) FROM StoreReqMaster"))
    End Function

    ''' <summary>
    ''' Maps the shown number SrNo to the StoreReqSlno key that items and the cancel prompt use;
    ''' gives Nothing when no header has that number.
    ''' </summary>
    Private Shared Function Slno(ByVal sNo As String) As Object
        Return PageClient.Execute("SELECT StoreReqSlno FROM StoreReqMaster WHERE SrNo = @p0", sNo)
    End Function

    <Test>
    Public Sub OpeningThePageShowsANewRequisition()
        Dim oPage As New PageClient
        ' The labels reflect the session that the constructor signed in with: outlet OUT01 and
        ' user Tester.
        Assert.That(oPage.Text("div_lblOutlet"), Does.EndWith("Main Ward Outlet"))
        Assert.That(oPage.Text("div_lblReqUser"), [Is].EqualTo("Tester"))
        ' The expected number uses the same max-plus-one query as GetNewStoreRequisitionNo, so it
        ' matches whatever earlier tests saved.
        Assert.That(oPage.Text("div_lblDocId"), Does.EndWith(PageClient.Execute("SELECT IFNULL(MAX(SrNo), 0) + 1 FROM StoreReqMaster").ToString))
        StringAssert.Contains("<option value='ST01'>General Store</option>", oPage.Html)
        StringAssert.Contains("<option value='PH01'>Main Pharmacy</option>", oPage.Html)
        Assert.That(oPage.Fields(oPage.FieldName("hdnFooterMedCode")), [Is].Empty)
    End Sub

    <Test>
    Public Sub AddingAnItemPutsItInTheTable()
        Dim oPage As New PageClient
        oPage.AddItem("ITM001", Paracetamol, "10")
        ' After the add, the row's hidden fields carry the code and quantity, and the entry text
        ' box is emptied for the next item.
        Assert.That(oPage.Fields(oPage.FieldName("hdnMedCode")), [Is].EqualTo("ITM001"))
        Assert.That(oPage.Fields(oPage.FieldName("hdnQty")), [Is].EqualTo("10"))
        Assert.That(oPage.Fields(oPage.FieldName("txt_MedList")), [Is].Empty)
    End Sub

    <Test>
    Public Sub AddingWarnsOfNoMedicineNoQuantityAndAnItemAlreadyAdded()
        Dim oPage As New PageClient
        oPage.SetField("txt_Qty", "5")
        ' Three checks run in order: a quantity with no medicine, a medicine with no quantity,
        ' then the same code a second time, which keeps the first row's 10.
        StringAssert.Contains("ShowError('Warning','Item, Medicine not selected')", oPage.Click(oPage.FieldName("StoreReqImagebtnAdd")))
        oPage.SetField("txt_Qty", "")
        oPage.AddItem("ITM001", Paracetamol, "")
        StringAssert.Contains("ShowError('Warning','Qty Value Missing')", oPage.Html)
        oPage.AddItem("ITM001", Paracetamol, "10")
        oPage.AddItem("ITM001", Paracetamol, "3")
        StringAssert.Contains("ShowError('Warning','Request Already Added')", oPage.Html)
        Assert.That(oPage.Fields(oPage.FieldName("hdnQty")), [Is].EqualTo("10"))
    End Sub

    <Test>
    Public Sub EditingAnItemRowLoadsItAndAddsItBackChanged()
        Dim oPage As New PageClient
        oPage.AddItem("ITM001", Paracetamol, "10")
        ' The row's edit button moves the row back into the entry row; adding it again replaces
        ' it, as the single hdnQty field checked below shows.
        oPage.Click(oPage.FieldName("DietListingimgEdit"))
        Assert.That(oPage.Fields(oPage.FieldName("txt_MedList")), [Is].EqualTo(Paracetamol))
        Assert.That(oPage.Fields(oPage.FieldName("txt_Qty")), [Is].EqualTo("10"))
        oPage.SetField("txt_Qty", "7")
        oPage.Click(oPage.FieldName("StoreReqImagebtnAdd"))
        Assert.That(oPage.Fields(oPage.FieldName("hdnQty")), [Is].EqualTo("7"))
        Assert.That(oPage.Fields.Keys.Where(Function(k) k.EndsWith("$hdnQty")).Count, [Is].EqualTo(1))
    End Sub

    <Test>
    Public Sub DeletingAnItemRowLeavesItOutOfTheSave()
        Dim oPage As New PageClient
        oPage.AddItem("ITM001", Paracetamol, "10")
        oPage.AddItem("ITM002", Amoxicillin, "4")
        ' FieldName picks the first match, so this deletes the Paracetamol row.
        oPage.Click(oPage.FieldName("DietListingimgDelete"))
        Assert.That(oPage.Html, Does.Not.Contain(Paracetamol))
        Dim sNo As String = oPage.SaveNew("ITM001", Paracetamol, "3")
        ' The deleted row never reaches the database, and ITM001 comes second because it was added
        ' again after ITM002.
        Assert.That(PageClient.Execute("SELECT GROUP_CONCAT(ItemCode) FROM StoreReqItem WHERE StoreReqSlno = @p0", Slno(sNo)), [Is].EqualTo("ITM002,ITM001"))
    End Sub

    <Test>
    Public Sub ClearingEmptiesTheEntryRow()
        Dim oPage As New PageClient
        oPage.SetField("txt_MedList", Paracetamol) : oPage.SetField("hdnFooterMedCode", "ITM001") : oPage.SetField("txt_Qty", "3")
        oPage.Click(oPage.FieldName("StoreReqImagebtnClear"))
        For Each sId As String In {"txt_MedList", "hdnFooterMedCode", "txt_Qty"}
            Assert.That(oPage.Fields(oPage.FieldName(sId)), [Is].Empty, sId)
        Next
    End Sub

    <Test>
    Public Sub SavingStoresTheRequisitionAndGivesTheNextNumber()
        Dim oPage As New PageClient
        ' 10 and 2.5 sum to 12.5, which shows that decimal quantities are stored without rounding.
        Dim sNo As String = oPage.SaveNew("ITM001", Paracetamol, "10", "ITM002", Amoxicillin, "2.5")
        StringAssert.Contains("Data Saved", oPage.Html)
        ' After saving, the page offers the next number, one past the saved one.
        Assert.That(oPage.Text("div_lblDocId"), Does.EndWith(CStr(CLng(sNo) + 1)))
        Assert.That(oPage.HistoryButton(sNo, "ListingimgEdit"), [Is].Not.Empty)
        Assert.That(PageClient.Execute("SELECT SUM(ItemQty) FROM StoreReqItem WHERE StoreReqSlno = @p0", Slno(sNo)), [Is].EqualTo(12.5))
    End Sub

    <Test>
    Public Sub SavingWithNoItemsAsksForOne()
        Dim oPage As New PageClient
        Dim lBefore As Long = MasterCount()
        ' The warning must come both when no row was ever added and after the only row is deleted.
        StringAssert.Contains("ShowError('Warning','Add Item')", oPage.Click("SaveButton"))
        oPage.AddItem("ITM001", Paracetamol, "10")
        oPage.Click(oPage.FieldName("DietListingimgDelete"))
        StringAssert.Contains("ShowError('Warning','Add Item')", oPage.Click("SaveButton"))
        Assert.That(MasterCount(), [Is].EqualTo(lBefore))
    End Sub

    <Test>
    Public Sub AQuantityThatIsNoNumberIsRefusedAndNothingWritten()
        Dim oPage As New PageClient
        Dim lBefore As Long = MasterCount()
        ' "1.2.3" fails Decimal.Parse in SaveRequisition after the header and the first item are
        ' written, so this proves that both are rolled back.
        oPage.SaveNew("ITM001", Paracetamol, "4", "ITM002", Amoxicillin, "1.2.3")
        StringAssert.Contains("Error Cannot Save", oPage.Html)
        Assert.That(MasterCount(), [Is].EqualTo(lBefore))
        ' No item may be left pointing at a header that does not exist.
        Assert.That(PageClient.Execute("SELECT COUNT(*) FROM StoreReqItem WHERE StoreReqSlno NOT IN (SELECT StoreReqSlno FROM StoreReqMaster)"), [Is].EqualTo(0))
    End Sub

    <Test>
    Public Sub EditingAPreviousRequisitionLoadsItAndSavesTheChanges()
        Dim oPage As New PageClient
        ' The requisition goes to pharmacy PH02 instead of a store, so reloading it must restore
        ' the pharmacy choice.
        oPage.SetField("hdnReqTo", "P") : oPage.SetField("hdnPharCode", "PH02")
        Dim sNo As String = oPage.SaveNew("ITM001", Paracetamol, "10")
        oPage.Click(oPage.HistoryButton(sNo, "ListingimgEdit"))
        Assert.That(oPage.Text("div_lblDocId"), [Is].EqualTo(sNo))
        Assert.That(oPage.Text("div_SelReqFrom"), [Is].EqualTo("Night Pharmacy"))
        ' The loaded item row shows the item's name, found by joining the saved code to the item
        ' master.
        Assert.That(oPage.Fields(oPage.FieldName("hdnMedName")), [Is].EqualTo(Paracetamol))
        oPage.Click(oPage.FieldName("DietListingimgEdit"))
        oPage.SetField("txt_Qty", "6")
        oPage.Click(oPage.FieldName("StoreReqImagebtnAdd"))
        oPage.AddItem("ITM003", "Normal Saline 500ml", "2")
        ' Saving a loaded requisition answers Data Updated and keeps its number; the changed
        ' quantity and the new item must both be stored.
        StringAssert.Contains("Data Updated", oPage.Click("SaveButton"))
        ' ItemQty reads back as 6.0 and 2.0 because the quantities are stored as decimals.
        Assert.That(PageClient.Execute("SELECT GROUP_CONCAT(ItemCode || ':' || ItemQty) FROM StoreReqItem WHERE StoreReqSlno = @p0 ORDER BY OrderNo", Slno(sNo)), [Is].EqualTo("ITM001:6.0,ITM003:2.0"))
        ' ReqUser, ReqTo and PharmCode are joined here: Tester, P and PH02.
        Assert.That(PageClient.Execute("SELECT ReqUser || ReqTo || PharmCode FROM StoreReqMaster WHERE SrNo = @p0", sNo), [Is].EqualTo("TesterPPH02"))
    End Sub

    <Test>
    Public Sub EditingShowsTheSavedRequisitionType()
        ' Each type is saved on a fresh page, then reloaded, and must come back as the selected
        ' option.
        For Each sType As String In {"S", "P"}
            Dim oPage As New PageClient
            oPage.SetField("hdnReqType", sType)
            oPage.Click(oPage.HistoryButton(oPage.SaveNew("ITM001", Paracetamol, "1"), "ListingimgEdit"))
            StringAssert.Contains("<option selected=""selected"" value=""" & sType & """>", oPage.Html)
        Next
    End Sub

    <Test>
    Public Sub CancellingAPreviousRequisitionAsksThenTakesItOffTheList()
        Dim oPage As New PageClient
        Dim sNo As String = oPage.SaveNew("ITM001", Paracetamol, "10")
        ' The first click only asks, naming the StoreReqSlno key rather than the shown number;
        ' MsgButton is the confirmation.
        StringAssert.Contains("UserMsgBox('Cancel Entry SerialNo:" & Slno(sNo).ToString & "','Cancel Operation')", oPage.Click(oPage.HistoryButton(sNo, "ListingimgDelete")))
        StringAssert.Contains("Entry Cancelled", oPage.Click("MsgButton"))
        ' The list holds only requisitions that are not cancelled, so the row's edit button
        ' disappears.
        Assert.That(oPage.HistoryButton(sNo, "ListingimgEdit"), [Is].Empty)
        Assert.That(PageClient.Execute("SELECT Cancelled FROM StoreReqMaster WHERE SrNo = @p0", sNo), [Is].EqualTo("Y"))
    End Sub

    <Test>
    Public Sub AnAuthorisedRequisitionCanBeNeitherEditedNorCancelled()
        Dim oPage As New PageClient
        Dim sNo As String = oPage.SaveNew("ITM001", Paracetamol, "10")
        ' Authorised is set directly in the database.
        PageClient.Execute("UPDATE StoreReqMaster SET Authorised = 'Y' WHERE SrNo = @p0", sNo)
        StringAssert.Contains("Cannot Edit Entry, Check Authentication Status", oPage.Click(oPage.HistoryButton(sNo, "ListingimgEdit")))
        Assert.That(oPage.Fields("hdnPageState"), [Is].EqualTo("I"))
        oPage.Click(oPage.HistoryButton(sNo, "ListingimgDelete"))
        ' The cancel is refused at the confirmation step, not at the first click.
        StringAssert.Contains("Cannot Edit Entry, Check Authentication Status", oPage.Click("MsgButton"))
        Assert.That(PageClient.Execute("SELECT Cancelled FROM StoreReqMaster WHERE SrNo = @p0", sNo), [Is].EqualTo("N"))
    End Sub

    <Test>
    Public Sub TheListHoldsOnlyThisOutletsRequisitionsOfThisFinancialYear()
        ' Saved under outlet OUT02 in its own session, so it must not show in OUT01's list.
        Dim sOther As String = New PageClient("OUT02").SaveNew("ITM001", Paracetamol, "1")
        Dim oPage As New PageClient
        Dim sOld As String = oPage.SaveNew("ITM001", Paracetamol, "1")
        ' Moving the header to a past financial year hides it; the later save refreshes the list
        ' that is checked.
        PageClient.Execute("UPDATE StoreReqMaster SET FinYear = '2000-2001' WHERE SrNo = @p0", sOld)
        Dim sThis As String = oPage.SaveNew("ITM001", Paracetamol, "1")
        Assert.That(oPage.HistoryButton(sThis, "ListingimgEdit"), [Is].Not.Empty)
        Assert.That(oPage.HistoryButton(sOld, "ListingimgEdit"), [Is].Empty)
        Assert.That(oPage.HistoryButton(sOther, "ListingimgEdit"), [Is].Empty)
    End Sub

    <Test>
    Public Sub TheReorderLevelPageMethodAnswersTheOutletsValuesOrNought()
        Dim oPage As New PageClient
        Dim sUrl As String = "/Store/StoreRequisition.aspx/GetReorderLevel"
        ' The page method answers JSON that holds XML text; Regex.Unescape undoes the JSON escapes
        ' so that the element text and the newline can be matched.
        StringAssert.Contains("<ReorderLevel>100</ReorderLevel>" & vbLf & "    <ReorderQty>500</ReorderQty>", Regex.Unescape(oPage.Send(sUrl, "{""itemCode"":""ITM001"",""outletCode"":""OUT01""}", "application/json")))
        For Each sItem As String In {"ITM004", "ITM006"}
            StringAssert.Contains("<ReorderLevel>0</ReorderLevel>" & vbLf & "    <ReorderQty>0</ReorderQty>", Regex.Unescape(oPage.Send(sUrl, "{""itemCode"":""" & sItem & """,""outletCode"":""OUT01""}", "application/json")))
        Next
    End Sub

    <Test>
    Public Sub TheFinancialYearStartsInTheSettingsMonth()
        ' The test runs in its own process, so DataDirectory is pointed at the site's App_Data
        ' before SettingsBLL reaches StoreDb.
        AppDomain.CurrentDomain.SetData("DataDirectory", Path.Combine(PageClient.SiteRoot, "App_Data"))
        ' The two dates sit on either side of 1 April; since the settings' start month is 4, 31
        ' March belongs to the year that began in 2025.
        Assert.That(New SettingsBLL().GetFinancialYear(#3/31/2026#), [Is].EqualTo("2025-2026"))
        Assert.That(New SettingsBLL().GetFinancialYear(#4/1/2026#), [Is].EqualTo("2026-2027"))
    End Sub
End Class
