Imports System.Data.SqlClient
Imports IXLEZA._7.VirtualPrinterMulti.Core
Imports IXLEZA._7.VirtualPrinterMulti.Core.Settings

''' <summary>
''' Lists the reports of PRINT_Report in the given connection's database. On OK, ReportID and
''' ReportName hold the selected report.
''' </summary>
Public Class frmSelectReport
    Private iIxleza As IxlezaConnection

    ''' <summary>
    ''' These defaults stay when the dialog is cancelled or closed without a selection, so a caller
    ''' can test ReportID against -1.
    ''' </summary>
    Public Property ReportID As Integer = -1
    Public Property ReportName As String = ""

    Sub New(ByVal Ixleza As IxlezaConnection)
        InitializeComponent()
        iIxleza = Ixleza
        ' The list loads in the constructor, before the form is shown; a failed query goes to a
        ' message box and the grid gets the unfilled table.
        Nacist()
    End Sub

    Private Sub Nacist()
        Dim dt As New DataTable()
        Dim cmd As New SqlCommand("SELECT ID, Name FROM PRINT_Report WITH (NOLOCK) ORDER BY Name", Database.Connection(iIxleza))
        Try
            Dim da As New SqlDataAdapter(cmd)
            da.Fill(dt)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        Finally
            ' The command goes to Database.Close whether Fill succeeds or throws.
            Database.Close(cmd)
        End Try
        grd.DataSource = dt
    End Sub

    Private Sub grd_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles grd.InitializeLayout
        ' Whole-row selection lets btnOK_Click read the choice from grd.Selected.Rows.
        e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        e.Layout.Bands(0).Columns("ID").Header.Caption = "ID Tiskopisu"
        e.Layout.Bands(0).Columns("Name").Header.Caption = "Název tiskopisu"
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click, grd.DoubleClick
        ' Serves both the OK button and a grid double-click; with no selected row the dialog stays
        ' open.
        If grd.Selected.Rows.Count = 0 Then Return
        ReportID = grd.Selected.Rows(0).Cells("ID").Value
        ' Appending an empty string turns a DBNull name into an empty string.
        ReportName = grd.Selected.Rows(0).Cells("Name").Value & ""
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
