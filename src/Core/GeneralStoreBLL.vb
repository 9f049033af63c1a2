Namespace Cylaza.Sysatro.CAS.Core
    ' The store's masters: outlets, stores, pharmacies and the items' reorder values.
    Public Class GeneralStoreBLL
        ''' <summary>
        ''' Only the outlet whose code matches is returned; an unknown code gives an empty table
        ''' rather than an error.
        ''' </summary>
        Public Function GetOutlets(ByVal sOutletCode As String) As DataTable
            Return StoreDb.Query("SELECT OUC_CODE, OUC_DESC FROM Outlet WHERE OUC_CODE = @p0", sOutletCode)
        End Function

        Public Function GetAllPharmacies() As DataTable
            Return StoreDb.Query("SELECT PharmCode, PharmName FROM Pharmacy ORDER BY PharmCode")
        End Function

        Public Function GetAllStores() As DataTable
            Return StoreDb.Query("SELECT StoreCode, StoreDesc FROM Store ORDER BY StoreCode")
        End Function

        ''' <summary>
        ''' An item with no ItemOutlet row for the outlet gives an empty table, so the caller has to
        ''' handle the case of no rows.
        ''' </summary>
        Public Function GetReorderLevel(ByVal sItemCode As String, ByVal sOutletCode As String) As DataTable
            Return StoreDb.Query("SELECT ITN_REMINLVL, ITN_REORDERQTY FROM ItemOutlet WHERE ITN_ITEMCODE = @p0 AND ITN_OUTLET = @p1", sItemCode, sOutletCode)
        End Function
    End Class

    Public Class SettingsBLL
        ' The financial year that dDate falls in, as "2026-2027", from the start month in the settings.
        Public Function GetFinancialYear(ByVal dDate As Date) As String
            ' Rows(0) and CInt assume that the setting row exists and holds a whole number;
            ' otherwise this throws.
            Dim iStartMonth As Integer = CInt(StoreDb.Query("SELECT SettingValue FROM Settings WHERE SettingKey = 'FinYearStartMonth'").Rows(0)(0))
            ' With a start month of 4, 31 March 2026 gives 2025 and 1 April 2026 gives 2026, so a
            ' date before the start month belongs to the year that began in the previous calendar
            ' year.
            Dim iYear As Integer = If(dDate.Month >= iStartMonth, dDate.Year, dDate.Year - 1)
            Return iYear & "-" & (iYear + 1)
        End Function
    End Class
End Namespace
