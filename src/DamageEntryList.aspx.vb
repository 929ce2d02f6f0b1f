Imports System.Data.SqlClient
Imports System.Web.Services
Imports System.Web.HttpContext

Partial Class Laundry_DamageEntryList
    Inherits System.Web.UI.Page

    Private Shared ReadOnly ConnectionString As String = ConfigurationManager.ConnectionStrings("Laundry").ConnectionString

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' Show and the refresh post back asynchronously, so that UpdatePanel2 refreshes alone.
        Dim manager As ScriptManager = ScriptManager.GetCurrent(Me)
        manager.RegisterAsyncPostBackControl(btnSearchDate)
        manager.RegisterAsyncPostBackControl(btnCounterChange)
    End Sub

    Protected Sub btnSearchDate_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnSearchDate.ServerClick
        hidFrmDate.Value = txtFRMdate.Value
        hidToDate.Value = txtTOdate.Value
        BindList()
    End Sub

    ''' <summary>
    ''' The page's script changes the hidden counter after an entry is saved, to refresh the list.
    ''' </summary>
    Protected Sub btnCounterChange_ServerChange(ByVal sender As Object, ByVal e As EventArgs) Handles btnCounterChange.ServerChange
        BindList()
    End Sub

    ''' <summary>
    ''' Binds rptList with the damage entries from hidFrmDate to hidToDate (dd/mm/yyyy), both days
    ''' included, in date order. A missing or malformed date gives an empty list.
    ''' </summary>
    Private Sub BindList()
        Dim fromDate, toDate As Date
        Dim entries As New DataTable()
        If Date.TryParseExact(hidFrmDate.Value, "dd/MM/yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, fromDate) AndAlso
           Date.TryParseExact(hidToDate.Value, "dd/MM/yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, toDate) Then
            Using connection As New SqlConnection(ConnectionString), command As New SqlCommand(
                "SELECT D.LDN_SLNO, D.LDD_DDATE, I.ITEMNAME, D.LDN_DQTY, D.LDC_REMARK FROM LAUNDRY_DAMAGE_ENTRY D " &
                "INNER JOIN LAUNDRY_ITEM I ON I.ITEMID = D.LDN_ITEMID " &
                "WHERE D.LDD_DDATE >= @FromDate AND D.LDD_DDATE < @ToDate ORDER BY D.LDD_DDATE, D.LDN_SLNO", connection)
                command.Parameters.AddWithValue("@FromDate", fromDate)
                command.Parameters.AddWithValue("@ToDate", toDate.AddDays(1))
                Using adapter As New SqlDataAdapter(command)
                    adapter.Fill(entries)
                End Using
            End Using
        End If
        rptList.DataSource = entries
        rptList.DataBind()
        divRpt.Style("display") = If(entries.Rows.Count > 0, "block", "none")
        infodiv.Style("display") = If(entries.Rows.Count > 0, "none", "block")
    End Sub

    ''' <summary>
    ''' Saves an entry's quantity and remark from the page's edit box. Returns an empty string when
    ''' saved, else the message to show.
    ''' </summary>
    <WebMethod()>
    Public Shared Function UpdateDamageEntry(ByVal slNo As String, ByVal qty As String, ByVal remark As String) As String
        Dim quantity As Decimal
        If Not Decimal.TryParse(qty, NumberStyles.Number, CultureInfo.InvariantCulture, quantity) Then Return "Quantity must be a number."
        Using connection As New SqlConnection(ConnectionString), command As New SqlCommand(
            "UPDATE LAUNDRY_DAMAGE_ENTRY SET LDN_DQTY = @Qty, LDC_REMARK = @Remark WHERE LDN_SLNO = @SlNo", connection)
            command.Parameters.AddWithValue("@Qty", quantity)
            command.Parameters.AddWithValue("@Remark", remark)
            command.Parameters.AddWithValue("@SlNo", slNo)
            connection.Open()
            command.ExecuteNonQuery()
        End Using
        Return ""
    End Function
End Class
