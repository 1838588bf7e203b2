' A settings dialog that copies the shared server settings into its controls when it is
' constructed and lets the user add, edit and delete connection entries from a toolbar or by
' double-clicking. OK writes every control back to the settings, saves them and reloads them. The
' connection list is rebuilt from the shared settings after each successful change, and
' IxlezaConnectionsChanged is raised so the caller can react after the dialog closes. Deletions
' act on the shared collection at once, so Cancel only skips writing the other fields.
Namespace Core.Forms.Settings
Public Class frmAppSettings

    ''' <summary>
    ''' The caller fills this in before OK. Ulozit stores it as LastPrinter whatever the
    ''' SaveLastPrinter box says.
    ''' </summary>
    Private iFrmMainSelectedPrinter As String = ""
    Property FrmMainSelectedPrinter As String
        Get
            Return iFrmMainSelectedPrinter
        End Get
        Set(value As String)
            iFrmMainSelectedPrinter = value
        End Set
    End Property

    ''' <summary>
    ''' Set to True after any successful add, edit or delete and never reset in this form, so it
    ''' tells whether anything changed during the dialog's life.
    ''' </summary>
    Private iIxlezaConnectionsChanged As Boolean = False
    Property IxlezaConnectionsChanged As Boolean
        Get
            Return iIxlezaConnectionsChanged
        End Get
        Set(value As Boolean)
            iIxlezaConnectionsChanged = value
        End Set
    End Property


    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    ''' <summary>
    ''' InitializeComponent must come first, because both loaders fill controls and
    ''' NacistSQLConnections looks up toolbar tools through SetTlacitka.
    ''' </summary>
    Public Sub New()

        ' This call is required by the InitializeComponent() method.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        NacistSettings()
        NacistSQLConnections()

    End Sub

    Private Sub NacistSettings()

        chkRunMinimalized.Checked = Current.ServerSettings.StartMinimized
        chkAutoCreatedMappings.Checked = Current.ServerSettings.AutoCreateMappings
        chkPrintCopySep.Checked = Current.ServerSettings.PrintCopySeparately
        txtDescription.Text = Current.ServerSettings.ServerDescription

        nmTimerInterval.Value = Current.ServerSettings.TimerInterval

        txtAlternativniIdentifikator.Text = Current.ServerSettings.AlternativniIdentifikator
        chkSaveLogToFile.Checked = Current.ServerSettings.SaveLogToFile
        chkSaveLastPrinter.Checked = Current.ServerSettings.SaveLastPrinter


        ' A data folder equal to the application directory shows as a blank box. Ulozit writes
        ' back whatever trimmed text the box holds.
        If Current.ServerSettings.DataFolderPath = My.Application.Info.DirectoryPath Then
            txtDataFolderPath.Text = ""
        Else
            txtDataFolderPath.Text = Current.ServerSettings.DataFolderPath
        End If

    End Sub

    ''' <summary>
    ''' Clears and rebuilds the list from the shared settings, so it reflects every add, edit or
    ''' removal.
    ''' </summary>
    Private Sub NacistSQLConnections()

        lstSQLConnections.Items.Clear()

        If Current.ServerSettings.IxlezaConnections.Pocet > 0 Then

            Dim i As Integer = 1

            ' Connections are indexed from 1 to Pocet, so with Pocet = 3 the items come from
            ' indexes 1, 2 and 3. Each item's Key holds the GUID that Edit and Delete later use to
            ' find the entry.
            For i = 1 To Current.ServerSettings.IxlezaConnections.Pocet

                Dim loginfo As New Infragistics.Win.UltraWinListView.UltraListViewItem

                loginfo.Value = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i).Nazev
                loginfo.Key = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i).GUID

                lstSQLConnections.Items.Add(loginfo)

            Next

        End If

        ' Refreshes the toolbar state against the rebuilt list.
        SetTlacitka()

        If lstSQLConnections.Items.Count > 0 Then
            ' The first entry is preselected so Edit and Delete have a target when the list is not
            ' empty.
            lstSQLConnections.SelectedItems.Add(lstSQLConnections.Items(0))
        End If

    End Sub

    Private Sub UltraToolbarsManager1_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick

        Select Case e.Tool.Key

            Case "New"

                ' TopMost is dropped so the child dialog can appear above this form, and it is
                ' restored once the child closes.
                Me.TopMost = False

                ' A new entry gets a fresh upper-cased GUID and True, while Edit passes the
                ' selected item's key and False.
                Dim frm As New frmSQLConEdit(System.Guid.NewGuid.ToString.ToUpper, True)

                If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                    NacistSQLConnections()
                    iIxlezaConnectionsChanged = True

                End If
                frm.Dispose()

                Me.TopMost = True


            Case "Edit"

                Me.TopMost = False

                ' SelectedItems(0) needs a selection; SetTlacitka disables Edit and Delete when
                ' there is none.
                Dim frm As New frmSQLConEdit(lstSQLConnections.SelectedItems(0).Key, False)

                If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                    NacistSQLConnections()
                    iIxlezaConnectionsChanged = True

                End If
                frm.Dispose()

                Me.TopMost = True

            Case "Delete"

                If MsgBox("Odstranit vybranou položku?", vbYesNo) = vbYes Then
                    ' Removal happens in the shared settings immediately, before OK, and Cancel
                    ' does not bring the entry back.
                    Current.ServerSettings.IxlezaConnections.Remove(lstSQLConnections.SelectedItems(0).Key)
                    NacistSQLConnections()
                    iIxlezaConnectionsChanged = True
                End If

        End Select

    End Sub

    ''' <summary>
    ''' New stays enabled in every branch. Edit and Delete are enabled only when the list has items
    ''' and one is selected.
    ''' </summary>
    Private Sub SetTlacitka()

        If lstSQLConnections.Items.Count > 0 Then

            If lstSQLConnections.SelectedItems.Count > 0 Then
                UltraToolbarsManager1.Tools.Item("New").SharedProps.Enabled = True
                UltraToolbarsManager1.Tools.Item("Edit").SharedProps.Enabled = True
                UltraToolbarsManager1.Tools.Item("Delete").SharedProps.Enabled = True
            Else
                UltraToolbarsManager1.Tools.Item("New").SharedProps.Enabled = True
                UltraToolbarsManager1.Tools.Item("Edit").SharedProps.Enabled = False
                UltraToolbarsManager1.Tools.Item("Delete").SharedProps.Enabled = False
            End If

        Else
            UltraToolbarsManager1.Tools.Item("New").SharedProps.Enabled = True
            UltraToolbarsManager1.Tools.Item("Edit").SharedProps.Enabled = False
            UltraToolbarsManager1.Tools.Item("Delete").SharedProps.Enabled = False
        End If

    End Sub

    Private Sub Ulozit()

        Current.ServerSettings.StartMinimized = chkRunMinimalized.Checked
        Current.ServerSettings.AutoCreateMappings = chkAutoCreatedMappings.Checked
        Current.ServerSettings.PrintCopySeparately = chkPrintCopySep.Checked
        Current.ServerSettings.ServerDescription = txtDescription.Text
        Current.ServerSettings.TimerInterval = CInt(nmTimerInterval.Value)
        Current.ServerSettings.DataFolderPath = Trim(txtDataFolderPath.Text)
        Current.ServerSettings.AlternativniIdentifikator = Trim(txtAlternativniIdentifikator.Text)
        Current.ServerSettings.SaveLogToFile = chkSaveLogToFile.Checked
        Current.ServerSettings.SaveLastPrinter = chkSaveLastPrinter.Checked
        ' The printer value comes from FrmMainSelectedPrinter, not from a control on this form.
        Current.ServerSettings.LastPrinter = iFrmMainSelectedPrinter

        'ulozeni
        Global.IXLEZA._7.VirtualPrinterMulti.Core.Settings.UI.SaveServerSettings()
        ' After saving, the settings are reloaded so Current.ServerSettings holds what was loaded
        ' back rather than the edited object.
        Current.ServerSettings = Global.IXLEZA._7.VirtualPrinterMulti.Core.Settings.UI.LoadServerSettings

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        Ulozit()

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub lstSQLConnections_ItemDoubleClick(sender As Object, e As Infragistics.Win.UltraWinListView.ItemDoubleClickEventArgs) Handles lstSQLConnections.ItemDoubleClick
        ' The empty Catch swallows any failure, such as a double-click with no selected item. If
        ' the failure comes after TopMost is cleared, the form stays not-topmost.
        Try
            Me.TopMost = False

            Dim frm As New frmSQLConEdit(lstSQLConnections.SelectedItems(0).Key, False)

            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                NacistSQLConnections()
                iIxlezaConnectionsChanged = True

            End If
            frm.Dispose()

            Me.TopMost = True

        Catch

        End Try

    End Sub

    Private Sub lstSQLConnections_ItemSelectionChanged(sender As Object, e As Infragistics.Win.UltraWinListView.ItemSelectionChangedEventArgs) Handles lstSQLConnections.ItemSelectionChanged

        SetTlacitka()

    End Sub

    Private Sub txtDataFolderPath_EditorButtonClick(sender As Object, e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtDataFolderPath.EditorButtonClick

        Select Case e.Button.Key

            Case "SelectFolder"

                Dim fdlg As New FolderBrowserDialog

                Dim res As DialogResult

                res = fdlg.ShowDialog

                If res = Windows.Forms.DialogResult.OK Then
                    txtDataFolderPath.Text = fdlg.SelectedPath
                End If

        End Select

    End Sub

    Private Sub btnCRTest_Click(sender As Object, e As EventArgs) Handles btnCRTest.Click

        Try
            'delegace testu crystal
            Using crReport As New CrystalDecisions.CrystalReports.Engine.ReportDocument

                ' testreport.rpt is read from the application directory. A missing or unreadable
                ' file raises an error that the Catch below reports.
                crReport.Load(System.IO.Path.Combine(My.Application.Info.DirectoryPath, "testreport.rpt"))

                Dim frm As New FrmPreview
                frm.Text = "Testovací náhled"
                frm.CrystalReportViewer1.ReportSource = crReport
                frm.CrystalReportViewer1.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.None
                frm.TopMost = True
                frm.BringToFront()
                frm.ShowDialog()
                ' The viewer's report source is cleared before the Using block disposes crReport.
                frm.CrystalReportViewer1.ReportSource = Nothing
                frm.TopMost = False
                frm.Dispose()

            End Using


        Catch ex As Exception
            ' The full exception text, including the stack trace, is shown to the user.
            MsgBox(ex.ToString, MsgBoxStyle.Critical, "Test selhal")
        End Try

    End Sub

End Class
End Namespace
