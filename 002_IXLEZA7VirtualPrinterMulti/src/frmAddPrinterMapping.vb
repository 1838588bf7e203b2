''' <summary>
''' A dialog that creates or edits one report-to-printer mapping inside an Ixleza connection. The
''' constructor stores the report ID, name, mode and connection, sets the caption by mode, then
''' calls Nacist to fill the controls: from the stored mapping in Edit mode, from defaults
''' otherwise. SetTlacitka recomputes which controls are enabled, after loading and whenever the ID
''' or the text-output, external-app or direct-port checkboxes change. OK runs Verify and then
''' Ulozit, which replaces the mapping with that ID and writes the whole mapping set to disk; Cancel
''' closes without saving.
''' </summary>
Public Class frmAddPrinterMapping

    ''' <summary>
    ''' Chosen by the caller. Edit loads an existing mapping, NewRecord starts empty with ID -1, and
    ''' both NotFound modes prefill ID and name from the constructor and lock those fields in
    ''' SetTlacitka.
    ''' </summary>
    Public Enum FormType As Integer
        NewRecord = 1
        Edit = 2
        AddPrinterNotFoundMapping = 3
        AddPrinterNotFoundPrinter = 4

    End Enum
    ''' <summary>
    ''' Read only by Nacist; Ulozit takes the ID from txtTiskopisID instead, so a report picked in
    ''' the dialog wins over this value.
    ''' </summary>
    Dim iIDReport As Integer = -1
    Dim iIDReportName As String = ""
    Dim iFormType As FormType = FormType.Edit

    ''' <summary>
    ''' Supplies the mapping read in Edit mode, and its GUID both keys the connection lookup in
    ''' Ulozit and names the folder of the saved file.
    ''' </summary>
    Private iIxleza As Core.Settings.IxlezaConnection

    ''' <summary>
    ''' All four fields must be assigned before Nacist runs, because Nacist and SetTlacitka branch
    ''' on iFormType and read iIDReport.
    ''' </summary>
    Public Sub New(IDReport As Integer, ReportName As String, FormType As FormType, Ixleza As Core.Settings.IxlezaConnection)

        InitializeComponent()
        iIDReport = IDReport
        iIDReportName = ReportName
        iFormType = FormType
        iIxleza = Ixleza
        Select Case FormType
            Case FormType.NewRecord
                Me.AxCaption1.Caption = "Ixleza Virtual Printer - Mapování tiskárny"
            Case FormType.Edit
                Me.AxCaption1.Caption = "Ixleza Virtual Printer - Mapování tiskárny"
            Case FormType.AddPrinterNotFoundMapping
                Me.AxCaption1.Caption = "Ixleza Virtual Printer - Mapování nebylo nalezeno"
            Case FormType.AddPrinterNotFoundPrinter
                Me.AxCaption1.Caption = "Ixleza Virtual Printer - Zadaná tiskárna nenalezena"
        End Select
        Nacist()

    End Sub
    ''' <summary>
    ''' Rebuilds the list with three fixed entries whose DataValue is the enum value, then selects
    ''' the first entry matching Selected. Unlike FillComboDuplexType, there is no fallback to index
    ''' 0 when nothing matches.
    ''' </summary>
    Private Sub FillComboPrintType(Selected As InterfaceDefinition.ClassesVirtualPrintServer.Enums.PrintCopyTypes)
        cboPrintCopyType.Items.Clear()
        cboPrintCopyType.Items.Add(InterfaceDefinition.ClassesVirtualPrintServer.Enums.PrintCopyTypes.GlobalSetting, "Globální nastavení")
        cboPrintCopyType.Items.Add(InterfaceDefinition.ClassesVirtualPrintServer.Enums.PrintCopyTypes.PrintCopyAsSeparateJobs, "Tisknout kopie jako samostatné úlohy")
        cboPrintCopyType.Items.Add(InterfaceDefinition.ClassesVirtualPrintServer.Enums.PrintCopyTypes.PrintCopyViaPrinterDriver, "Tisknout kopie pomoci ovladače tiskárny")

        Dim S As Integer = 0
        For S = 0 To cboPrintCopyType.Items.Count - 1
            If CInt(cboPrintCopyType.Items(S).DataValue) = Selected Then
                cboPrintCopyType.SelectedIndex = S
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same pattern as FillComboPrintType, except that an unmatched Selected falls back to index 0,
    ''' the single-sided entry.
    ''' </summary>
    Private Sub FillComboDuplexType(Selected As InterfaceDefinition.ClassesVirtualPrintServer.Enums.DuplexType)
        cboDuplexType.Items.Clear()
        cboDuplexType.Items.Add(InterfaceDefinition.ClassesVirtualPrintServer.Enums.DuplexType.DoublesidedNone, "Jednostranný tisk")
        cboDuplexType.Items.Add(InterfaceDefinition.ClassesVirtualPrintServer.Enums.DuplexType.DoublesidedHorizontal, "Horizontální tisk")
        cboDuplexType.Items.Add(InterfaceDefinition.ClassesVirtualPrintServer.Enums.DuplexType.DoublesidedVertical, "Vertikální tisk")

        Dim S As Integer = 0
        For S = 0 To cboDuplexType.Items.Count - 1
            If CInt(cboDuplexType.Items(S).DataValue) = Selected Then
                cboDuplexType.SelectedIndex = S
                Exit Sub
            End If
        Next
        cboDuplexType.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Edit mode looks the mapping up by iIDReport for each property and passes stored values to
    ''' the combo helpers, which preselect them. SetTlacitka must come last because it reads the ID
    ''' text and checkbox states set here.
    ''' </summary>
    Private Sub Nacist()
        If iFormType = FormType.Edit Then
            txtTiskopisID.Text = iIDReport
            txtTiskopisName.Text = iIxleza.PrinterMappings.ItembyIDReport(iIDReport).ReportName
            Core.Print.GetLocalPrintersList(Me.cboPrinter, iIxleza.PrinterMappings.ItembyIDReport(iIDReport).LocalPrinter)
            Me.chkTextOutput.Checked = iIxleza.PrinterMappings.ItembyIDReport(iIDReport).GenerateTextOutput
            Me.chkUseExternalApp.Checked = iIxleza.PrinterMappings.ItembyIDReport(iIDReport).UseExternalAppForPrint
            Me.txtExternalAppCommand.Text = iIxleza.PrinterMappings.ItembyIDReport(iIDReport).ExternalAppCommand
            Me.nmTextFileLF.Value = iIxleza.PrinterMappings.ItembyIDReport(iIDReport).TextFileLF
            Me.nmTextFileLFHeader.Value = iIxleza.PrinterMappings.ItembyIDReport(iIDReport).TextFileLFHeader
            Me.txtCutPaperESC.Text = iIxleza.PrinterMappings.ItembyIDReport(iIDReport).CutPaperSequence
            Me.chkMappingLocked.Checked = iIxleza.PrinterMappings.ItembyIDReport(iIDReport).MappingLocked
            Me.chkUseDirectPortTransfer.Checked = iIxleza.PrinterMappings.ItembyIDReport(iIDReport).UseDirectPortTransfer
            FillPortsCombo(iIxleza.PrinterMappings.ItembyIDReport(iIDReport).DirectPortName)
            FillComboPrintType(iIxleza.PrinterMappings.ItembyIDReport(iIDReport).PrintCopyType)
            FillComboDuplexType(iIxleza.PrinterMappings.ItembyIDReport(iIDReport).DuplexType)
        ElseIf iFormType = FormType.NewRecord Then
            Core.Print.GetLocalPrintersList(Me.cboPrinter, "")
            FillPortsCombo("")
            FillComboPrintType(InterfaceDefinition.ClassesVirtualPrintServer.Enums.PrintCopyTypes.GlobalSetting)
            FillComboDuplexType(InterfaceDefinition.ClassesVirtualPrintServer.Enums.DuplexType.DoublesidedNone)
            ' NewRecord starts at -1, which Verify rejects, so the user must enter an ID or pick a
            ' report first.
            txtTiskopisID.Text = -1
        Else
            Core.Print.GetLocalPrintersList(Me.cboPrinter, "")
            FillPortsCombo("")
            FillComboPrintType(InterfaceDefinition.ClassesVirtualPrintServer.Enums.PrintCopyTypes.GlobalSetting)
            FillComboDuplexType(InterfaceDefinition.ClassesVirtualPrintServer.Enums.DuplexType.DoublesidedNone)
            ' Both NotFound modes show the ID and name handed to the constructor; SetTlacitka then
            ' locks these fields.
            txtTiskopisID.Text = iIDReport
            txtTiskopisName.Text = iIDReportName
        End If
        SetTlacitka()
    End Sub
    ''' <summary>
    ''' Index 0 is the NONE placeholder, followed by the serial port names the OS reports. Matching
    ''' uses DisplayText, and Ulozit also saves DisplayText, so a saved placeholder or a port no
    ''' longer present both reselect index 0 on the next load.
    ''' </summary>
    Private Sub FillPortsCombo(selected As String)
        cboDirectPortName.Items.Clear()
        cboDirectPortName.Items.Add("NONE", "Port není vybrán")
        Dim portsobyte() As String = System.IO.Ports.SerialPort.GetPortNames()
        For Each S As String In portsobyte
            cboDirectPortName.Items.Add(S, S)
        Next
        Dim X As Integer = 0
        For X = 0 To cboDirectPortName.Items.Count - 1
            If cboDirectPortName.Items(X).DisplayText = selected Then
                cboDirectPortName.SelectedIndex = X
                Exit Sub
            End If
        Next
        cboDirectPortName.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' The ID passes when it is above 0 or below -888; for example 5 and -889 pass, while 0, -1 and
    ''' non-numeric text (Val gives 0) show the message. A checked direct-port box also needs a port
    ''' other than the NONE placeholder; And evaluates both operands even when the box is unchecked.
    ''' </summary>
    Public Function Verify() As Boolean
        If Val(txtTiskopisID.Text) > 0 Then
        ElseIf Val(txtTiskopisID.Text) < -888 Then
        Else
            MsgBox("ID Tiskopisu musí být větší než 0")
            Return False
        End If

        If chkUseDirectPortTransfer.Checked And cboDirectPortName.SelectedItem.DataValue = "NONE" Then
            MsgBox("Nemáte vybrán seriový port")
            Return False
        End If
        Return True
    End Function

    Public Sub Ulozit()
        ' Delete then Add replaces a mapping with the same ID. The connection is fetched again
        ' from Core.Current.ServerSettings by GUID rather than modified through iIxleza.
        If Core.Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iIxleza.GUID).PrinterMappings.Contains(Val(txtTiskopisID.Text)) Then
            Core.Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iIxleza.GUID).PrinterMappings.Delete(Val(txtTiskopisID.Text))
        End If

        ' Printer and port are stored by their display text, copy type and duplex by DataValue,
        ' and the external command is trimmed.
        Core.Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iIxleza.GUID).PrinterMappings.Add(New InterfaceDefinition.ClassesVirtualPrintServer.PrinterMapping(Val(txtTiskopisID.Text), txtTiskopisName.Text, Me.cboPrinter.SelectedItem.DisplayText, Me.chkTextOutput.Checked, Me.chkUseExternalApp.Checked, Trim(Me.txtExternalAppCommand.Text), Val(Me.nmTextFileLF.Value), Val(Me.nmTextFileLFHeader.Value), Me.txtCutPaperESC.Text, Me.chkMappingLocked.Checked, Me.chkUseDirectPortTransfer.Checked, Me.cboDirectPortName.SelectedItem.DisplayText, Me.cboPrintCopyType.SelectedItem.DataValue, Me.cboDuplexType.SelectedItem.DataValue))
        ' Writes the whole mapping collection, not just this record, to
        ' DataFolderPath\<GUID>\mappings.cfg, along with the PC identifier and a database
        ' connection for this Ixleza instance.
        InterfaceDefinition.ClassesVirtualPrintServer.UI.SavePrinterMappings(Core.Current.ServerSettings.DataFolderPath & "\" & iIxleza.GUID & "\" & "mappings.cfg", Core.Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iIxleza.GUID).PrinterMappings, Core.Current.GetPCIdentifikator, Core.Database.Connection(iIxleza))
    End Sub
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        ' When Verify fails, the dialog stays open and DialogResult stays unset.
        If Verify() = True Then Ulozit() Else Exit Sub

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' ID and name are taken over only on OK, and the child form is disposed either way. Setting
    ''' the ID fires txtTiskopisID_ValueChanged, which reruns SetTlacitka.
    ''' </summary>
    Private Sub btnSelectReport_Click(sender As Object, e As EventArgs) Handles btnSelectReport.Click
        Dim mForm As New frmSelectReport(iIxleza)
        If mForm.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtTiskopisID.Text = mForm.ReportID
            txtTiskopisName.Value = mForm.ReportName
        End If
        mForm.Dispose()
    End Sub

    ''' <summary>
    ''' Later blocks override earlier ones. The ID block disables all options for -889, then the
    ''' text-output block re-enables or disables the text-related ones, then the two checkboxes gate
    ''' their own fields. For example, with ID -889 and text output checked, nmTextFileLF ends
    ''' enabled again.
    ''' </summary>
    Private Sub SetTlacitka()
        If Val(txtTiskopisID.Text) = -889 Then
            Me.cboPrintCopyType.Enabled = False
            Me.cboDuplexType.Enabled = False
            Me.chkTextOutput.Enabled = False
            Me.chkUseExternalApp.Enabled = False
            Me.txtExternalAppCommand.Enabled = False
            Me.chkUseDirectPortTransfer.Enabled = False
            Me.cboDirectPortName.Enabled = False
            Me.nmTextFileLFHeader.Enabled = False
            Me.nmTextFileLF.Enabled = False
            Me.txtCutPaperESC.Enabled = False
        Else
            Me.cboPrintCopyType.Enabled = True
            Me.cboDuplexType.Enabled = True
            Me.chkTextOutput.Enabled = True
            Me.chkUseExternalApp.Enabled = True
            Me.txtExternalAppCommand.Enabled = True
            Me.chkUseDirectPortTransfer.Enabled = True
            Me.cboDirectPortName.Enabled = True
            Me.nmTextFileLFHeader.Enabled = True
            Me.nmTextFileLF.Enabled = True
            Me.txtCutPaperESC.Enabled = True
        End If
        If chkTextOutput.Checked Then
            Me.chkUseExternalApp.Enabled = True
            Me.chkUseDirectPortTransfer.Enabled = True
            Me.nmTextFileLF.Enabled = True
            Me.cboPrinter.Enabled = True
            Me.nmTextFileLFHeader.Enabled = True
            Me.txtCutPaperESC.Enabled = True
        Else
            Me.chkUseExternalApp.Enabled = False
            Me.chkUseDirectPortTransfer.Enabled = False
            Me.nmTextFileLF.Enabled = False
            Me.cboPrinter.Enabled = True
            Me.nmTextFileLFHeader.Enabled = False
            Me.txtCutPaperESC.Enabled = False
            ' Clearing a checked box fires its CheckedChanged handler, which reenters this method.
            ' On that pass both boxes are already unchecked, so no further event fires and the
            ' recursion stops.
            Me.chkUseDirectPortTransfer.Checked = False
            Me.chkUseExternalApp.Checked = False
        End If

        If chkUseExternalApp.Checked Then
            Me.txtExternalAppCommand.Enabled = True
        Else
            Me.txtExternalAppCommand.Enabled = False
        End If

        If chkUseDirectPortTransfer.Checked Then
            Me.cboDirectPortName.Enabled = True
        Else
            Me.cboDirectPortName.Enabled = False
        End If

        ' In both NotFound modes the report is fixed by the caller, so the report picker and ID
        ' and name fields are locked.
        If iFormType = FormType.AddPrinterNotFoundMapping Or iFormType = FormType.AddPrinterNotFoundPrinter Then
            Me.btnSelectReport.Enabled = False
            Me.txtTiskopisID.Enabled = False
            Me.txtTiskopisName.Enabled = False
        Else
            Me.btnSelectReport.Enabled = True
            Me.txtTiskopisID.Enabled = True
            Me.txtTiskopisName.Enabled = True
        End If
    End Sub

    Private Sub chkTextOutput_CheckedChanged(sender As Object, e As EventArgs) Handles chkTextOutput.CheckedChanged
        SetTlacitka()
    End Sub

    ''' <summary>
    ''' External app and direct port exclude each other. Checking one unchecks the other, whose own
    ''' handler also runs SetTlacitka.
    ''' </summary>
    Private Sub chkUseExternalApp_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseExternalApp.CheckedChanged
        If chkUseExternalApp.Checked Then chkUseDirectPortTransfer.Checked = False
        SetTlacitka()
    End Sub

    Private Sub chkUseDirectPortTransfer_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseDirectPortTransfer.CheckedChanged
        If chkUseDirectPortTransfer.Checked Then chkUseExternalApp.Checked = False
        SetTlacitka()
    End Sub

    ''' <summary>
    ''' The ID decides the -889 rule in SetTlacitka, so every edit or picker choice re-evaluates the
    ''' enabled states.
    ''' </summary>
    Private Sub txtTiskopisID_ValueChanged(sender As Object, e As EventArgs) Handles txtTiskopisID.ValueChanged
        SetTlacitka()
    End Sub
End Class
