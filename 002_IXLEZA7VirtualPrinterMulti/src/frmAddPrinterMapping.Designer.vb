<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddPrinterMapping
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddPrinterMapping))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkMappingLocked = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.cboPrinter = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.txtTiskopisName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnSelectReport = New Infragistics.Win.Misc.UltraButton()
        Me.chkTextOutput = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.txtExternalAppCommand = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkUseExternalApp = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.nmTextFileLF = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.nmTextFileLFHeader = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtCutPaperESC = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboDirectPortName = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.chkUseDirectPortTransfer = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboPrintCopyType = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.cboDuplexType = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.AxCaption1 = New IXLEZA._7.VirtualPrinterMulti.AXCaption()
        Me.txtTiskopisID = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Panel1.SuspendLayout()
        CType(Me.chkMappingLocked, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTiskopisName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTextOutput, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtExternalAppCommand, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseExternalApp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmTextFileLF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmTextFileLFHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCutPaperESC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDirectPortName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseDirectPortTransfer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPrintCopyType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDuplexType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTiskopisID, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.chkMappingLocked)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnOK)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 527)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(566, 43)
        Me.Panel1.TabIndex = 1
        '
        'chkMappingLocked
        '
        Me.chkMappingLocked.Location = New System.Drawing.Point(13, 10)
        Me.chkMappingLocked.Name = "chkMappingLocked"
        Me.chkMappingLocked.Size = New System.Drawing.Size(135, 20)
        Me.chkMappingLocked.TabIndex = 2
        Me.chkMappingLocked.Text = "Mapování uzamčeno"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(474, 8)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Storno"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(382, 8)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "Uložit"
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Location = New System.Drawing.Point(19, 98)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(78, 16)
        Me.UltraLabel1.TabIndex = 2
        Me.UltraLabel1.Text = "ID Tiskopisu :"
        '
        'UltraLabel2
        '
        Me.UltraLabel2.AutoSize = True
        Me.UltraLabel2.Location = New System.Drawing.Point(19, 125)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(90, 14)
        Me.UltraLabel2.TabIndex = 3
        Me.UltraLabel2.Text = "Název tiskopisu :"
        '
        'UltraLabel3
        '
        Me.UltraLabel3.AutoSize = True
        Me.UltraLabel3.Location = New System.Drawing.Point(19, 155)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(54, 14)
        Me.UltraLabel3.TabIndex = 4
        Me.UltraLabel3.Text = "Tiskárna :"
        '
        'cboPrinter
        '
        Me.cboPrinter.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cboPrinter.Location = New System.Drawing.Point(120, 155)
        Me.cboPrinter.Name = "cboPrinter"
        Me.cboPrinter.Size = New System.Drawing.Size(333, 21)
        Me.cboPrinter.TabIndex = 5
        '
        'txtTiskopisName
        '
        Appearance1.BackColor = System.Drawing.Color.White
        Me.txtTiskopisName.Appearance = Appearance1
        Me.txtTiskopisName.BackColor = System.Drawing.Color.White
        Me.txtTiskopisName.Location = New System.Drawing.Point(120, 125)
        Me.txtTiskopisName.Name = "txtTiskopisName"
        Me.txtTiskopisName.ReadOnly = True
        Me.txtTiskopisName.Size = New System.Drawing.Size(333, 21)
        Me.txtTiskopisName.TabIndex = 6
        '
        'btnSelectReport
        '
        Me.btnSelectReport.Location = New System.Drawing.Point(212, 92)
        Me.btnSelectReport.Name = "btnSelectReport"
        Me.btnSelectReport.Size = New System.Drawing.Size(75, 23)
        Me.btnSelectReport.TabIndex = 2
        Me.btnSelectReport.Text = "Vybrat"
        '
        'chkTextOutput
        '
        Me.chkTextOutput.Location = New System.Drawing.Point(118, 257)
        Me.chkTextOutput.Name = "chkTextOutput"
        Me.chkTextOutput.Size = New System.Drawing.Size(333, 20)
        Me.chkTextOutput.TabIndex = 13
        Me.chkTextOutput.Text = "Tento tiskopis odesílat na tiskárnu v textové formě"
        '
        'txtExternalAppCommand
        '
        Me.txtExternalAppCommand.Location = New System.Drawing.Point(204, 309)
        Me.txtExternalAppCommand.Name = "txtExternalAppCommand"
        Me.txtExternalAppCommand.Size = New System.Drawing.Size(241, 21)
        Me.txtExternalAppCommand.TabIndex = 18
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 313)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(186, 13)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Parametry (výstupní soubor %FILE% ):"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkUseExternalApp
        '
        Me.chkUseExternalApp.Location = New System.Drawing.Point(118, 283)
        Me.chkUseExternalApp.Name = "chkUseExternalApp"
        Me.chkUseExternalApp.Size = New System.Drawing.Size(333, 25)
        Me.chkUseExternalApp.TabIndex = 16
        Me.chkUseExternalApp.Text = "Pro tento tiskopis použít externí aplikaci. "
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(13, 428)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(183, 13)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "Odřádkování - zápatí :"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nmTextFileLF
        '
        Me.nmTextFileLF.Location = New System.Drawing.Point(204, 424)
        Me.nmTextFileLF.MaxValue = 100
        Me.nmTextFileLF.MinValue = 0
        Me.nmTextFileLF.Name = "nmTextFileLF"
        Me.nmTextFileLF.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.nmTextFileLF.Size = New System.Drawing.Size(75, 21)
        Me.nmTextFileLF.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.nmTextFileLF.TabIndex = 20
        Me.nmTextFileLF.Value = 1
        '
        'nmTextFileLFHeader
        '
        Me.nmTextFileLFHeader.Location = New System.Drawing.Point(204, 393)
        Me.nmTextFileLFHeader.MaxValue = 100
        Me.nmTextFileLFHeader.MinValue = 0
        Me.nmTextFileLFHeader.Name = "nmTextFileLFHeader"
        Me.nmTextFileLFHeader.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.nmTextFileLFHeader.Size = New System.Drawing.Size(75, 21)
        Me.nmTextFileLFHeader.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.nmTextFileLFHeader.TabIndex = 22
        Me.nmTextFileLFHeader.Value = 1
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(13, 397)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(183, 13)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "Odřádkování (záhlaví) :"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(13, 455)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(183, 13)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "Odstřihnutí papíru :"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCutPaperESC
        '
        Me.txtCutPaperESC.Location = New System.Drawing.Point(204, 451)
        Me.txtCutPaperESC.Name = "txtCutPaperESC"
        Me.txtCutPaperESC.Size = New System.Drawing.Size(99, 21)
        Me.txtCutPaperESC.TabIndex = 24
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(309, 455)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(122, 13)
        Me.Label5.TabIndex = 25
        Me.Label5.Text = "ESC Sekvence v ASCII"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboDirectPortName
        '
        Me.cboDirectPortName.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cboDirectPortName.Location = New System.Drawing.Point(204, 362)
        Me.cboDirectPortName.Name = "cboDirectPortName"
        Me.cboDirectPortName.Size = New System.Drawing.Size(241, 21)
        Me.cboDirectPortName.TabIndex = 39
        '
        'chkUseDirectPortTransfer
        '
        Me.chkUseDirectPortTransfer.Location = New System.Drawing.Point(118, 336)
        Me.chkUseDirectPortTransfer.Name = "chkUseDirectPortTransfer"
        Me.chkUseDirectPortTransfer.Size = New System.Drawing.Size(333, 20)
        Me.chkUseDirectPortTransfer.TabIndex = 38
        Me.chkUseDirectPortTransfer.Text = "Tento tiskopis odeslat přímo na port"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(10, 366)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(186, 13)
        Me.Label6.TabIndex = 40
        Me.Label6.Text = "Název portu :"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboPrintCopyType
        '
        Me.cboPrintCopyType.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cboPrintCopyType.Location = New System.Drawing.Point(120, 182)
        Me.cboPrintCopyType.Name = "cboPrintCopyType"
        Me.cboPrintCopyType.Size = New System.Drawing.Size(333, 21)
        Me.cboPrintCopyType.TabIndex = 41
        '
        'UltraLabel4
        '
        Me.UltraLabel4.AutoSize = True
        Me.UltraLabel4.Location = New System.Drawing.Point(19, 186)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(58, 14)
        Me.UltraLabel4.TabIndex = 42
        Me.UltraLabel4.Text = "Tisk kopií :"
        '
        'UltraLabel5
        '
        Me.UltraLabel5.AutoSize = True
        Me.UltraLabel5.Location = New System.Drawing.Point(19, 213)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(95, 14)
        Me.UltraLabel5.TabIndex = 44
        Me.UltraLabel5.Text = "Oboustranný tisk :"
        '
        'cboDuplexType
        '
        Me.cboDuplexType.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cboDuplexType.Location = New System.Drawing.Point(120, 209)
        Me.cboDuplexType.Name = "cboDuplexType"
        Me.cboDuplexType.Size = New System.Drawing.Size(333, 21)
        Me.cboDuplexType.TabIndex = 43
        '
        'AxCaption1
        '
        Me.AxCaption1.BackColor = System.Drawing.Color.White
        Me.AxCaption1.Caption = "Ixleza Virtual Printer - Mapování tiskárny"
        Me.AxCaption1.Description = "Přiřazení výchozí tiskárny k tiskové sestavě"
        Me.AxCaption1.Dock = System.Windows.Forms.DockStyle.Top
        Me.AxCaption1.Image = My.Resources.Resources.PrinterAdd48
        Me.AxCaption1.Location = New System.Drawing.Point(0, 0)
        Me.AxCaption1.Name = "AxCaption1"
        Me.AxCaption1.Size = New System.Drawing.Size(566, 75)
        Me.AxCaption1.TabIndex = 10
        '
        'txtTiskopisID
        '
        Appearance2.BackColor = System.Drawing.Color.White
        Me.txtTiskopisID.Appearance = Appearance2
        Me.txtTiskopisID.BackColor = System.Drawing.Color.White
        Me.txtTiskopisID.Location = New System.Drawing.Point(120, 93)
        Me.txtTiskopisID.Name = "txtTiskopisID"
        Me.txtTiskopisID.ReadOnly = True
        Me.txtTiskopisID.Size = New System.Drawing.Size(86, 21)
        Me.txtTiskopisID.TabIndex = 45
        '
        'frmAddPrinterMapping
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(566, 570)
        Me.Controls.Add(Me.txtTiskopisID)
        Me.Controls.Add(Me.UltraLabel5)
        Me.Controls.Add(Me.cboDuplexType)
        Me.Controls.Add(Me.UltraLabel4)
        Me.Controls.Add(Me.cboPrintCopyType)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cboDirectPortName)
        Me.Controls.Add(Me.chkUseDirectPortTransfer)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtCutPaperESC)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.nmTextFileLFHeader)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.nmTextFileLF)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtExternalAppCommand)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkUseExternalApp)
        Me.Controls.Add(Me.chkTextOutput)
        Me.Controls.Add(Me.AxCaption1)
        Me.Controls.Add(Me.btnSelectReport)
        Me.Controls.Add(Me.txtTiskopisName)
        Me.Controls.Add(Me.cboPrinter)
        Me.Controls.Add(Me.UltraLabel3)
        Me.Controls.Add(Me.UltraLabel2)
        Me.Controls.Add(Me.UltraLabel1)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(478, 373)
        Me.Name = "frmAddPrinterMapping"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Mapování tiskárny "
        Me.Panel1.ResumeLayout(False)
        CType(Me.chkMappingLocked, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTiskopisName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTextOutput, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtExternalAppCommand, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseExternalApp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmTextFileLF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmTextFileLFHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCutPaperESC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDirectPortName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseDirectPortTransfer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPrintCopyType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDuplexType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTiskopisID, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboPrinter As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents txtTiskopisName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnSelectReport As Infragistics.Win.Misc.UltraButton
    Friend WithEvents AxCaption1 As IXLEZA._7.VirtualPrinterMulti.AXCaption
    Friend WithEvents chkTextOutput As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents txtExternalAppCommand As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkUseExternalApp As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents nmTextFileLF As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents chkMappingLocked As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents nmTextFileLFHeader As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtCutPaperESC As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboDirectPortName As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents chkUseDirectPortTransfer As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cboPrintCopyType As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboDuplexType As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents txtTiskopisID As Infragistics.Win.UltraWinEditors.UltraTextEditor
End Class
