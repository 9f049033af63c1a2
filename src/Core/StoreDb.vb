Imports System.Configuration
Imports System.IO
Imports Mono.Data.Sqlite

Namespace Cylaza.Sysatro.CAS.Core
    ' The store database named by the connection string "StoreDb". A database that has no tables yet is
    ' made from StoreRequisition.sql in the data directory (the site's App_Data).
    Friend Class StoreDb
        ''' <summary>
        ''' Guards bReady and the first-time setup, so only one request at a time can run the
        ''' creation script.
        ''' </summary>
        Private Shared ReadOnly oLock As New Object
        ''' <summary>
        ''' Set once per application domain after the first check; later calls skip the
        ''' sqlite_master query entirely.
        ''' </summary>
        Private Shared bReady As Boolean

        Public Shared Function Open() As SqliteConnection
            Dim oConn As New SqliteConnection(ConfigurationManager.ConnectionStrings("StoreDb").ConnectionString)
            oConn.Open()
            SyncLock oLock
                If Not bReady Then
                    Using oCmd As SqliteCommand = Command(oConn, "SELECT COUNT(*) FROM sqlite_master")
                        ' A count of zero means the database holds no schema objects at all; a
                        ' partly built database is not rebuilt.
                        If CLng(oCmd.ExecuteScalar()) = 0 Then
                            oCmd.CommandText = File.ReadAllText(Path.Combine(CStr(AppDomain.CurrentDomain.GetData("DataDirectory")), "StoreRequisition.sql"))
                            oCmd.ExecuteNonQuery()
                        End If
                    End Using
                    bReady = True
                End If
            End SyncLock
            Return oConn
        End Function

        Public Shared Function Command(ByVal oConn As SqliteConnection, ByVal sSql As String, ByVal ParamArray oValues() As Object) As SqliteCommand
            Dim oCmd As New SqliteCommand(sSql, oConn)
            ' Values are bound by position as @p0, @p1 and so on, so the SQL must use those names;
            ' values that the SQL never names are still bound, as @p11 is for the insert.
            For iIndex As Integer = 0 To oValues.Length - 1
                oCmd.Parameters.AddWithValue("@p" & iIndex, oValues(iIndex))
            Next
            Return oCmd
        End Function

        Public Shared Function Query(ByVal sSql As String, ByVal ParamArray oValues() As Object) As DataTable
            Dim oDataTable As New DataTable
            ' Each query opens and closes its own connection, so it runs outside any transaction
            ' that SaveRequisition holds.
            Using oConn As SqliteConnection = Open(), oAdapter As New SqliteDataAdapter(Command(oConn, sSql, oValues))
                oAdapter.Fill(oDataTable)
            End Using
            Return oDataTable
        End Function
    End Class
End Namespace
