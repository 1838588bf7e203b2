' Lists the printer mappings of one connection in a grid and lets the user add, edit, delete or
' reload them. The combo holds the connections from Current.ServerSettings, and its selected Guid
' is the key each method uses to find the connection through IxlezaConnectionByKey. Every change
' of data ends in Nacist, which rebuilds the grid from the in-memory PrinterMappings collection
' and then calls SetTlacitka to match the toolbar to the selection. Deleting writes the changed
' collection to disk through UI.SavePrinterMappings; adding and editing are done by
' frmAddPrinterMapping, and this form only reloads when that dialog returns OK.
Imports InterfaceDefinition.ClassesVirtualPrintServer
Imports IXLEZA._7.VirtualPrinterMulti.Core
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinGrid

Public Class frmPrinterMappings

#Region "Kons, Des, Dec"

    ''' <summary>
    ''' The combo must be filled before Nacist, because Nacist reads
    ''' cboIxlezaConnections.SelectedItem and needs an item to be selected.
    ''' </summary>
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        FillComboIxlezaCons()
        Nacist()

    End Sub

#End Region

    ''' <summary>
    ''' The connections collection is 1-based, so the loop runs from 1 to Pocet. Each combo item
    ''' stores the connection Guid as its value and Nazev as its display text, and that Guid is what
    ''' the other methods pass back to IxlezaConnectionByKey.
    ''' </summary>
    Private Sub FillComboIxlezaCons()
        cboIxlezaConnections.Items.Clear()
        Dim i As Integer = 1
        For i = 1 To Core.Current.ServerSettings.IxlezaConnections.Pocet
            cboIxlezaConnections.Items.Add(Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i).Guid, Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i).Nazev)
        Next
        cboIxlezaConnections.SelectedIndex = 0
    End Sub

#Region "Nacteni"

    ''' <summary>
    ''' Builds a fresh DataTable on each call instead of updating existing rows, so the grid always
    ''' shows the collection's current state. The column names here must match the keys used in
    ''' grd_InitializeLayout, Edit and Delete.
    ''' </summary>
    Private Sub Nacist()
        Dim ds As New DataSet()
        Dim dt As New DataTable()
        Dim dr As DataRow
        dt.Columns.Add(New DataColumn("IDReport", Type.GetType("System.Int32")))
        dt.Columns.Add(New DataColumn("Name", Type.GetType("System.String")))
        dt.Columns.Add(New DataColumn("Printer", Type.GetType("System.String")))
        dt.Columns.Add(New DataColumn("MappingLocked", Type.GetType("System.String")))
        dt.Columns.Add(New DataColumn("TextOutput", Type.GetType("System.String")))
        dt.Columns.Add(New DataColumn("UseExternalApp", Type.GetType("System.String")))
        dt.Columns.Add(New DataColumn("ExternalAppCommand", Type.GetType("System.String")))
        dt.Columns.Add(New DataColumn("TextFileLF", Type.GetType("System.String")))
        dt.Columns.Add(New DataColumn("UseDirectPortTransfer", Type.GetType("System.String")))
        dt.Columns.Add(New DataColumn("DirectPortName", Type.GetType("System.String")))
        Dim i As Integer = 1
        ' PrinterMappings is indexed from 1 to Count; a connection with no mappings yields an
        ' empty table. The connection is looked up again by the combo value for each field.
        For i = 1 To Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(cboIxlezaConnections.SelectedItem.DataValue).PrinterMappings.Count
            dr = dt.NewRow()
            dr("IDReport") = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(cboIxlezaConnections.SelectedItem.DataValue).PrinterMappings.Item(i).IDReport
            dr("Name") = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(cboIxlezaConnections.SelectedItem.DataValue).PrinterMappings.Item(i).ReportName
            dr("Printer") = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(cboIxlezaConnections.SelectedItem.DataValue).PrinterMappings.Item(i).LocalPrinter
            ' Boolean flags are turned into the display strings "Ano" or "Ne", so a locked mapping
            ' shows "Ano" in this column; the grid therefore holds text, not checkboxes.
            dr("MappingLocked") = IIf(Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(cboIxlezaConnections.SelectedItem.DataValue).PrinterMappings.Item(i).MappingLocked, "Ano", "Ne")
            dr("TextOutput") = IIf(Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(cboIxlezaConnections.SelectedItem.DataValue).PrinterMappings.Item(i).GenerateTextOutput, "Ano", "Ne")
            dr("UseExternalApp") = IIf(Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(cboIxlezaConnections.SelectedItem.DataValue).PrinterMappings.Item(i).UseExternalAppForPrint, "Ano", "Ne")
            dr("ExternalAppCommand") = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(cboIxlezaConnections.SelectedItem.DataValue).PrinterMappings.Item(i).ExternalAppCommand
            dr("TextFileLF") = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(cboIxlezaConnections.SelectedItem.DataValue).PrinterMappings.Item(i).TextFileLF
            dr("UseDirectPortTransfer") = IIf(Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(cboIxlezaConnections.SelectedItem.DataValue).PrinterMappings.Item(i).UseDirectPortTransfer, "Ano", "Ne")
            dr("DirectPortName") = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(cboIxlezaConnections.SelectedItem.DataValue).PrinterMappings.Item(i).DirectPortName
            dt.Rows.Add(dr)
        Next
        ' The table is added to the DataSet, but the grid is bound directly to the table.
        ds.Tables.Add(dt)
        ' Rebinding replaces the grid rows, so SetTlacitka runs afterwards to recompute the
        ' toolbar state from the grid's current selection.
        grd.DataSource = dt
        SetTlacitka()
    End Sub

#End Region

#Region "Grid"

    Private Sub grd_AfterSelectChange(ByVal sender As Object, ByVal e As AfterSelectChangeEventArgs) Handles grd.AfterSelectChange
        SetTlacitka()
    End Sub


    ''' <summary>
    ''' Edit reads Selected.Rows(0), so any exception it raises, for example when no row is
    ''' selected, is caught and ignored here.
    ''' </summary>
    Private Sub grd_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grd.DoubleClick
        Try
            Edit()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub grd_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles grd.InitializeLayout

        ' Clicking a cell selects the whole row, and extended selection allows several rows to be
        ' selected, which Delete relies on when it removes more than one mapping.
        e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended
        e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti

        e.Layout.Bands(0).ColHeaderLines = 1
        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

        ' Keys passed to Columns(...) must exist in the table built by Nacist, or the lookup
        ' fails.
        e.Layout.Bands(0).Columns("IDReport").Header.VisiblePosition = 1
        e.Layout.Bands(0).Columns("Name").Header.VisiblePosition = 2
        e.Layout.Bands(0).Columns("Printer").Header.VisiblePosition = 3
        e.Layout.Bands(0).Columns("MappingLocked").Header.VisiblePosition = 4
        e.Layout.Bands(0).Columns("TextOutput").Header.VisiblePosition = 5
        e.Layout.Bands(0).Columns("UseExternalApp").Header.VisiblePosition = 6
        e.Layout.Bands(0).Columns("ExternalAppCommand").Header.VisiblePosition = 7
        e.Layout.Bands(0).Columns("TextFileLF").Header.VisiblePosition = 8
        e.Layout.Bands(0).Columns("UseDirectPortTransfer").Header.VisiblePosition = 9
        e.Layout.Bands(0).Columns("DirectPortName").Header.VisiblePosition = 10

        e.Layout.Bands(0).Columns("IDReport").Header.Caption = "ID Tiskopisu"
        e.Layout.Bands(0).Columns("Name").Header.Caption = "Název tiskopisu"
        e.Layout.Bands(0).Columns("MappingLocked").Header.Caption = "Uzamčeno"
        e.Layout.Bands(0).Columns("TextOutput").Header.Caption = "Textový výstup"
        e.Layout.Bands(0).Columns("Printer").Header.Caption = "Cílová tiskárna"
        e.Layout.Bands(0).Columns("UseExternalApp").Header.Caption = "Použít externí aplikaci"
        e.Layout.Bands(0).Columns("ExternalAppCommand").Header.Caption = "Parametry externí aplikace"
        e.Layout.Bands(0).Columns("TextFileLF").Header.Caption = "Odřádkování"
        e.Layout.Bands(0).Columns("UseDirectPortTransfer").Header.Caption = "Odeslat přímo na port"
        e.Layout.Bands(0).Columns("DirectPortName").Header.Caption = "Název portu"

        e.Layout.Bands(0).Columns("IDReport").Width = 100
        e.Layout.Bands(0).Columns("Name").Width = 250

    End Sub

#End Region

#Region "Toolbar"

    ''' <summary>
    ''' Add and Edit clear TopMost while their modal dialog is open so it can appear above this
    ''' form, and set it again after the dialog closes. Delete and Refresh open no dialog of their
    ''' own.
    ''' </summary>
    Private Sub UltraToolbarsManager1_ToolClick(ByVal sender As Object, ByVal e As ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick
        Select Case e.Tool.Key
            Case "Add"
                Me.TopMost = False
                Add()
                Me.TopMost = True
            Case "Edit"
                Me.TopMost = False
                Edit()
                Me.TopMost = True
            Case "Delete"
                Delete()
            Case "Refresh"
                Nacist()
        End Select
    End Sub

    Private Sub Add()

        ' -1 and an empty string, together with FormType.NewRecord, open the dialog for a new
        ' mapping of the selected connection. The grid reloads only on OK, and the dialog is
        ' disposed in either case because ShowDialog does not dispose it.
        Dim f As New frmAddPrinterMapping(-1, "", frmAddPrinterMapping.FormType.NewRecord, Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(cboIxlezaConnections.SelectedItem.DataValue))
        If f.ShowDialog = Windows.Forms.DialogResult.OK Then

            Nacist()

        End If
        f.Dispose()

    End Sub

    ''' <summary>
    ''' Removes every selected mapping from the in-memory collection by its IDReport. The save and
    ''' reload that follow sit outside the If, so they run whatever the answer to the prompt is.
    ''' </summary>
    Private Sub Delete()
#Disable Warning BC42030 ' Proměnná nebyla předána jako odkaz, protože se dotýká vlastnosti objektu MarshalByRefObject.
        If MsgBox("Přejete si odstranit vybrané záznamy ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
#Enable Warning BC42030 ' Proměnná nebyla předána jako odkaz, protože se dotýká vlastnosti objektu MarshalByRefObject.
            Dim i As Integer = 0
            ' Items are deleted from the collection, not from the grid, so the grid selection
            ' stays unchanged while the loop runs and is refreshed by Nacist afterwards.
            For i = 0 To grd.Selected.Rows.Count - 1
                Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(cboIxlezaConnections.SelectedItem.DataValue).PrinterMappings.Delete(grd.Selected.Rows(i).Cells("IDReport").Value)
            Next
        End If

        ' The file path is the data folder, then the connection key, then mappings.cfg; for
        ' example, folder D:\Data and key abc give D:\Data\abc\mappings.cfg. The PC identifier and
        ' a database connection for the same connection are passed along with the collection.
        UI.SavePrinterMappings(Current.ServerSettings.DataFolderPath & "\" & cboIxlezaConnections.SelectedItem.DataValue & "\mappings.cfg", _
            Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(cboIxlezaConnections.SelectedItem.DataValue).PrinterMappings, Current.GetPCIdentifikator, IXLEZA._7.VirtualPrinterMulti.Core.Database.Connection(Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(cboIxlezaConnections.SelectedItem.DataValue)))
        Nacist()

    End Sub

    Private Sub Edit()
        ' The first selected row's IDReport is passed as both of the first two arguments. The
        ' toolbar enables Edit only when exactly one row is selected, while a double-click can
        ' reach this method with any selection.
        Dim f As New frmAddPrinterMapping(grd.Selected.Rows(0).Cells("IDReport").Value, grd.Selected.Rows(0).Cells("IDReport").Value, frmAddPrinterMapping.FormType.Edit, Core.Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(cboIxlezaConnections.SelectedItem.DataValue))
        If f.ShowDialog = Windows.Forms.DialogResult.OK Then
            Nacist()
        End If
        f.Dispose()

    End Sub

    Private Sub SetTlacitka()

        ' No selection disables both Edit and Delete, one selected row enables both, and two or
        ' more enable only Delete, because Edit works on a single mapping.
        If grd.Selected.Rows.Count = 0 Then
            UltraToolbarsManager1.Tools("Edit").SharedProps.Enabled = False
            UltraToolbarsManager1.Tools("Delete").SharedProps.Enabled = False
        Else
            If grd.Selected.Rows.Count = 1 Then
                UltraToolbarsManager1.Tools("Edit").SharedProps.Enabled = True
                UltraToolbarsManager1.Tools("Delete").SharedProps.Enabled = True
            Else
                UltraToolbarsManager1.Tools("Edit").SharedProps.Enabled = False
                UltraToolbarsManager1.Tools("Delete").SharedProps.Enabled = True
            End If
        End If

    End Sub

#End Region

#Region "Buttons"

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        ' Setting DialogResult to Cancel lets a caller that showed this form modally see Cancel.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

#End Region

    Private Sub cboIxlezaConnections_ValueChanged(sender As Object, e As EventArgs) Handles cboIxlezaConnections.ValueChanged

        ' Selecting another connection reloads the grid with that connection's mappings.
        Nacist()

    End Sub

End Class
