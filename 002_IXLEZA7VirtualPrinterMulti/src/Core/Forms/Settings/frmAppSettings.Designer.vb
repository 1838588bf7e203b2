Namespace Core.Forms.Settings
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAppSettings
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
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("SelectFolder")
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("UltraToolbar1")
        Dim LabelTool1 As Infragistics.Win.UltraWinToolbars.LabelTool = New Infragistics.Win.UltraWinToolbars.LabelTool("New")
        Dim LabelTool2 As Infragistics.Win.UltraWinToolbars.LabelTool = New Infragistics.Win.UltraWinToolbars.LabelTool("Edit")
        Dim LabelTool4 As Infragistics.Win.UltraWinToolbars.LabelTool = New Infragistics.Win.UltraWinToolbars.LabelTool("Delete")
        Dim LabelTool5 As Infragistics.Win.UltraWinToolbars.LabelTool = New Infragistics.Win.UltraWinToolbars.LabelTool("New")
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim LabelTool6 As Infragistics.Win.UltraWinToolbars.LabelTool = New Infragistics.Win.UltraWinToolbars.LabelTool("Edit")
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim LabelTool7 As Infragistics.Win.UltraWinToolbars.LabelTool = New Infragistics.Win.UltraWinToolbars.LabelTool("Delete")
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuTool1")
        Dim LabelTool8 As Infragistics.Win.UltraWinToolbars.LabelTool = New Infragistics.Win.UltraWinToolbars.LabelTool("New")
        Dim LabelTool9 As Infragistics.Win.UltraWinToolbars.LabelTool = New Infragistics.Win.UltraWinToolbars.LabelTool("Edit")
        Dim LabelTool10 As Infragistics.Win.UltraWinToolbars.LabelTool = New Infragistics.Win.UltraWinToolbars.LabelTool("Delete")
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAppSettings))
        Panel1 = New System.Windows.Forms.Panel()
        UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        btnCancel = New Infragistics.Win.Misc.UltraButton()
        btnOK = New Infragistics.Win.Misc.UltraButton()
        UltraGroupBox3 = New Infragistics.Win.Misc.UltraGroupBox()
        chkSaveLastPrinter = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        txtAlternativniIdentifikator = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        chkSaveLogToFile = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        txtDataFolderPath = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        UltraLabel7 = New Infragistics.Win.Misc.UltraLabel()
        UltraLabel11 = New Infragistics.Win.Misc.UltraLabel()
        nmTimerInterval = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        UltraLabel10 = New Infragistics.Win.Misc.UltraLabel()
        chkPrintCopySep = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        txtDescription = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        UltraLabel6 = New Infragistics.Win.Misc.UltraLabel()
        chkAutoCreatedMappings = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        chkRunMinimalized = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        GroupBox1 = New System.Windows.Forms.GroupBox()
        Panel2 = New System.Windows.Forms.Panel()
        lstSQLConnections = New Infragistics.Win.UltraWinListView.UltraListView()
        _Panel2_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(components)
        _Panel2_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        _Panel2_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        _Panel2_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        AxCaption1 = New AXCaption()
        GroupBox2 = New System.Windows.Forms.GroupBox()
        btnCRTest = New Infragistics.Win.Misc.UltraButton()
        Panel1.SuspendLayout()
        CType(UltraGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        UltraGroupBox3.SuspendLayout()
        CType(chkSaveLastPrinter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(txtAlternativniIdentifikator, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(chkSaveLogToFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(txtDataFolderPath, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(nmTimerInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(chkPrintCopySep, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(txtDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(chkAutoCreatedMappings, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(chkRunMinimalized, System.ComponentModel.ISupportInitialize).BeginInit()
        GroupBox1.SuspendLayout()
        Panel2.SuspendLayout()
        CType(lstSQLConnections, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        GroupBox2.SuspendLayout()
        SuspendLayout()
        ' 
        ' Panel1
        ' 
        Panel1.Controls.Add(UltraLabel1)
        Panel1.Controls.Add(btnCancel)
        Panel1.Controls.Add(btnOK)
        Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Panel1.Location = New System.Drawing.Point(0, 734)
        Panel1.Name = "Panel1"
        Panel1.Size = New System.Drawing.Size(533, 43)
        Panel1.TabIndex = 1
        ' 
        ' UltraLabel1
        ' 
        Appearance1.BackColor = System.Drawing.Color.DeepSkyBlue
        Appearance1.BackColor2 = System.Drawing.Color.SteelBlue
        Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        UltraLabel1.Appearance = Appearance1
        UltraLabel1.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.None
        UltraLabel1.Dock = System.Windows.Forms.DockStyle.Top
        UltraLabel1.Location = New System.Drawing.Point(0, 0)
        UltraLabel1.Name = "UltraLabel1"
        UltraLabel1.Size = New System.Drawing.Size(533, 1)
        UltraLabel1.TabIndex = 8
        UltraLabel1.TextRenderingMode = Infragistics.Win.TextRenderingMode.GDIPlus
        UltraLabel1.UseFlatMode = Infragistics.Win.DefaultableBoolean.[False]
        UltraLabel1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        ' 
        ' btnCancel
        ' 
        btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        btnCancel.Location = New System.Drawing.Point(441, 8)
        btnCancel.Name = "btnCancel"
        btnCancel.Size = New System.Drawing.Size(75, 23)
        btnCancel.TabIndex = 1
        btnCancel.Text = "Storno"
        ' 
        ' btnOK
        ' 
        btnOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        btnOK.Location = New System.Drawing.Point(349, 8)
        btnOK.Name = "btnOK"
        btnOK.Size = New System.Drawing.Size(75, 23)
        btnOK.TabIndex = 0
        btnOK.Text = "Uložit"
        ' 
        ' UltraGroupBox3
        ' 
        Appearance2.FontData.BoldAsString = "True"
        Appearance2.FontData.Name = "Arial"
        UltraGroupBox3.Appearance = Appearance2
        UltraGroupBox3.Controls.Add(chkSaveLastPrinter)
        UltraGroupBox3.Controls.Add(UltraLabel4)
        UltraGroupBox3.Controls.Add(txtAlternativniIdentifikator)
        UltraGroupBox3.Controls.Add(UltraLabel3)
        UltraGroupBox3.Controls.Add(chkSaveLogToFile)
        UltraGroupBox3.Controls.Add(UltraLabel2)
        UltraGroupBox3.Controls.Add(txtDataFolderPath)
        UltraGroupBox3.Controls.Add(UltraLabel7)
        UltraGroupBox3.Controls.Add(UltraLabel11)
        UltraGroupBox3.Controls.Add(nmTimerInterval)
        UltraGroupBox3.Controls.Add(UltraLabel10)
        UltraGroupBox3.Controls.Add(chkPrintCopySep)
        UltraGroupBox3.Controls.Add(txtDescription)
        UltraGroupBox3.Controls.Add(UltraLabel6)
        UltraGroupBox3.Controls.Add(chkAutoCreatedMappings)
        UltraGroupBox3.Controls.Add(chkRunMinimalized)
        UltraGroupBox3.Location = New System.Drawing.Point(12, 81)
        UltraGroupBox3.Name = "UltraGroupBox3"
        UltraGroupBox3.Size = New System.Drawing.Size(504, 358)
        UltraGroupBox3.TabIndex = 22
        UltraGroupBox3.Text = "Ixleza Virtual Printer Server"
        ' 
        ' chkSaveLastPrinter
        ' 
        chkSaveLastPrinter.Location = New System.Drawing.Point(16, 90)
        chkSaveLastPrinter.Name = "chkSaveLastPrinter"
        chkSaveLastPrinter.Size = New System.Drawing.Size(482, 20)
        chkSaveLastPrinter.TabIndex = 27
        chkSaveLastPrinter.Text = "Při startu aplikace použít naposledy vybranou tiskárnu, nepoužívat výchozí tiskárnu systému"
        ' 
        ' UltraLabel4
        ' 
        Appearance4.Image = My.Resources.Resources.Bubble_Info_16
        UltraLabel4.Appearance = Appearance4
        UltraLabel4.Location = New System.Drawing.Point(188, 203)
        UltraLabel4.Name = "UltraLabel4"
        UltraLabel4.Size = New System.Drawing.Size(310, 21)
        UltraLabel4.TabIndex = 26
        UltraLabel4.Text = "Pokud nebude uveden, použije se název PC"
        ' 
        ' txtAlternativniIdentifikator
        ' 
        txtAlternativniIdentifikator.Location = New System.Drawing.Point(186, 177)
        txtAlternativniIdentifikator.MaxLength = 100
        txtAlternativniIdentifikator.Name = "txtAlternativniIdentifikator"
        txtAlternativniIdentifikator.Size = New System.Drawing.Size(303, 21)
        txtAlternativniIdentifikator.TabIndex = 25
        ' 
        ' UltraLabel3
        ' 
        UltraLabel3.AutoSize = True
        UltraLabel3.Location = New System.Drawing.Point(15, 181)
        UltraLabel3.Name = "UltraLabel3"
        UltraLabel3.Size = New System.Drawing.Size(122, 14)
        UltraLabel3.TabIndex = 24
        UltraLabel3.Text = "Alternativní identifikátor"
        ' 
        ' chkSaveLogToFile
        ' 
        chkSaveLogToFile.Location = New System.Drawing.Point(16, 143)
        chkSaveLogToFile.Name = "chkSaveLogToFile"
        chkSaveLogToFile.Size = New System.Drawing.Size(308, 20)
        chkSaveLogToFile.TabIndex = 23
        chkSaveLogToFile.Text = "Ukládat logy do souboru"
        ' 
        ' UltraLabel2
        ' 
        Appearance5.Image = My.Resources.Resources.Bubble_Info_16
        UltraLabel2.Appearance = Appearance5
        UltraLabel2.Location = New System.Drawing.Point(188, 314)
        UltraLabel2.Name = "UltraLabel2"
        UltraLabel2.Size = New System.Drawing.Size(310, 32)
        UltraLabel2.TabIndex = 22
        UltraLabel2.Text = "Pokud nebude složka zadána, budou data ukládány do adresáře aplikace."
        ' 
        ' txtDataFolderPath
        ' 
        EditorButton1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.ButtonSoft
        EditorButton1.Key = "SelectFolder"
        EditorButton1.Text = "Vyber"
        txtDataFolderPath.ButtonsRight.Add(EditorButton1)
        txtDataFolderPath.Location = New System.Drawing.Point(186, 286)
        txtDataFolderPath.MaxLength = 100
        txtDataFolderPath.Name = "txtDataFolderPath"
        txtDataFolderPath.Size = New System.Drawing.Size(303, 21)
        txtDataFolderPath.TabIndex = 21
        ' 
        ' UltraLabel7
        ' 
        UltraLabel7.AutoSize = True
        UltraLabel7.Location = New System.Drawing.Point(16, 289)
        UltraLabel7.Name = "UltraLabel7"
        UltraLabel7.Size = New System.Drawing.Size(164, 14)
        UltraLabel7.TabIndex = 20
        UltraLabel7.Text = "Složka pro uložení konfigurace :"
        ' 
        ' UltraLabel11
        ' 
        UltraLabel11.AutoSize = True
        UltraLabel11.Location = New System.Drawing.Point(271, 263)
        UltraLabel11.Name = "UltraLabel11"
        UltraLabel11.Size = New System.Drawing.Size(17, 14)
        UltraLabel11.TabIndex = 17
        UltraLabel11.Text = "(s)"
        ' 
        ' nmTimerInterval
        ' 
        nmTimerInterval.Location = New System.Drawing.Point(187, 259)
        nmTimerInterval.MaxValue = 65555
        nmTimerInterval.MinValue = 0
        nmTimerInterval.Name = "nmTimerInterval"
        nmTimerInterval.PromptChar = " "c
        nmTimerInterval.Size = New System.Drawing.Size(76, 21)
        nmTimerInterval.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.OnMouseEnter
        nmTimerInterval.TabIndex = 16
        ' 
        ' UltraLabel10
        ' 
        UltraLabel10.AutoSize = True
        UltraLabel10.Location = New System.Drawing.Point(15, 262)
        UltraLabel10.Name = "UltraLabel10"
        UltraLabel10.Size = New System.Drawing.Size(90, 14)
        UltraLabel10.TabIndex = 15
        UltraLabel10.Text = "Interval kontroly :"
        ' 
        ' chkPrintCopySep
        ' 
        chkPrintCopySep.Location = New System.Drawing.Point(16, 117)
        chkPrintCopySep.Name = "chkPrintCopySep"
        chkPrintCopySep.Size = New System.Drawing.Size(243, 20)
        chkPrintCopySep.TabIndex = 14
        chkPrintCopySep.Text = "Tisknout kopie jako samostatnou úlohu"
        ' 
        ' txtDescription
        ' 
        txtDescription.Location = New System.Drawing.Point(186, 232)
        txtDescription.MaxLength = 100
        txtDescription.Name = "txtDescription"
        txtDescription.Size = New System.Drawing.Size(303, 21)
        txtDescription.TabIndex = 13
        ' 
        ' UltraLabel6
        ' 
        UltraLabel6.AutoSize = True
        UltraLabel6.Location = New System.Drawing.Point(15, 236)
        UltraLabel6.Name = "UltraLabel6"
        UltraLabel6.Size = New System.Drawing.Size(97, 14)
        UltraLabel6.TabIndex = 2
        UltraLabel6.Text = "Upřesňující popis :"
        ' 
        ' chkAutoCreatedMappings
        ' 
        chkAutoCreatedMappings.Location = New System.Drawing.Point(16, 47)
        chkAutoCreatedMappings.Name = "chkAutoCreatedMappings"
        chkAutoCreatedMappings.Size = New System.Drawing.Size(435, 37)
        chkAutoCreatedMappings.TabIndex = 1
        chkAutoCreatedMappings.Text = "Automaticky přidávat mapování tiskáren. Při tisku se automaticky vytvoří mapování s" &
    " cílovou tiskárnou vybranou v aplikaci,"
        ' 
        ' chkRunMinimalized
        ' 
        chkRunMinimalized.Location = New System.Drawing.Point(16, 20)
        chkRunMinimalized.Name = "chkRunMinimalized"
        chkRunMinimalized.Size = New System.Drawing.Size(216, 20)
        chkRunMinimalized.TabIndex = 0
        chkRunMinimalized.Text = "Spouštet aplikaci minimalizovaně "
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(Panel2)
        GroupBox1.Location = New System.Drawing.Point(13, 507)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Padding = New System.Windows.Forms.Padding(10)
        GroupBox1.Size = New System.Drawing.Size(503, 215)
        GroupBox1.TabIndex = 23
        GroupBox1.TabStop = False
        GroupBox1.Text = "Připojení k DB"
        ' 
        ' Panel2
        ' 
        Panel2.Controls.Add(lstSQLConnections)
        Panel2.Controls.Add(_Panel2_Toolbars_Dock_Area_Left)
        Panel2.Controls.Add(_Panel2_Toolbars_Dock_Area_Right)
        Panel2.Controls.Add(_Panel2_Toolbars_Dock_Area_Bottom)
        Panel2.Controls.Add(_Panel2_Toolbars_Dock_Area_Top)
        Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Panel2.Location = New System.Drawing.Point(10, 23)
        Panel2.Name = "Panel2"
        Panel2.Size = New System.Drawing.Size(483, 182)
        Panel2.TabIndex = 0
        ' 
        ' lstSQLConnections
        ' 
        UltraToolbarsManager1.SetContextMenuUltra(lstSQLConnections, "PopupMenuTool1")
        lstSQLConnections.Dock = System.Windows.Forms.DockStyle.Fill
        lstSQLConnections.ItemSettings.DefaultImage = My.Resources.Resources.gtk_connect16
        lstSQLConnections.ItemSettings.SelectionType = Infragistics.Win.UltraWinListView.SelectionType.[Single]
        lstSQLConnections.Location = New System.Drawing.Point(0, 20)
        lstSQLConnections.Name = "lstSQLConnections"
        lstSQLConnections.Size = New System.Drawing.Size(483, 162)
        lstSQLConnections.TabIndex = 4
        lstSQLConnections.Text = "UltraListView1"
        lstSQLConnections.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.List
        ' 
        ' _Panel2_Toolbars_Dock_Area_Left
        ' 
        _Panel2_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        _Panel2_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CByte(229), CByte(229), CByte(215))
        _Panel2_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        _Panel2_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        _Panel2_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 20)
        _Panel2_Toolbars_Dock_Area_Left.Name = "_Panel2_Toolbars_Dock_Area_Left"
        _Panel2_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 162)
        _Panel2_Toolbars_Dock_Area_Left.ToolbarsManager = UltraToolbarsManager1
        ' 
        ' UltraToolbarsManager1
        ' 
        UltraToolbarsManager1.DesignerFlags = 1
        UltraToolbarsManager1.DockWithinContainer = Panel2
        UltraToolbarsManager1.ShowFullMenusDelay = 500
        UltraToolbarsManager1.ShowQuickCustomizeButton = False
        UltraToolbarsManager1.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2003
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {LabelTool1, LabelTool2, LabelTool4})
        UltraToolbar1.Text = "UltraToolbar1"
        UltraToolbarsManager1.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        UltraToolbarsManager1.ToolbarSettings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbarsManager1.ToolbarSettings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbarsManager1.ToolbarSettings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbarsManager1.ToolbarSettings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbarsManager1.ToolbarSettings.AllowDockTop = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbarsManager1.ToolbarSettings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbarsManager1.ToolbarSettings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbarsManager1.ToolbarSettings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
        UltraToolbarsManager1.ToolbarSettings.GrabHandleStyle = Infragistics.Win.UltraWinToolbars.GrabHandleStyle.[Default]
        UltraToolbarsManager1.ToolbarSettings.ToolDisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        Appearance9.Image = My.Resources.Resources.New1
        LabelTool5.SharedPropsInternal.AppearancesSmall.Appearance = Appearance9
        LabelTool5.SharedPropsInternal.Caption = "Nové"
        Appearance10.Image = My.Resources.Resources.Edit
        LabelTool6.SharedPropsInternal.AppearancesSmall.Appearance = Appearance10
        LabelTool6.SharedPropsInternal.Caption = "Upravit"
        Appearance11.Image = My.Resources.Resources.Delete
        LabelTool7.SharedPropsInternal.AppearancesSmall.Appearance = Appearance11
        LabelTool7.SharedPropsInternal.Caption = "Delete"
        PopupMenuTool1.SharedPropsInternal.Caption = "PopupMenuTool1"
        LabelTool10.InstanceProps.IsFirstInGroup = True
        PopupMenuTool1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {LabelTool8, LabelTool9, LabelTool10})
        UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {LabelTool5, LabelTool6, LabelTool7, PopupMenuTool1})
        ' 
        ' _Panel2_Toolbars_Dock_Area_Right
        ' 
        _Panel2_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        _Panel2_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CByte(229), CByte(229), CByte(215))
        _Panel2_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        _Panel2_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        _Panel2_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(483, 20)
        _Panel2_Toolbars_Dock_Area_Right.Name = "_Panel2_Toolbars_Dock_Area_Right"
        _Panel2_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 162)
        _Panel2_Toolbars_Dock_Area_Right.ToolbarsManager = UltraToolbarsManager1
        ' 
        ' _Panel2_Toolbars_Dock_Area_Bottom
        ' 
        _Panel2_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        _Panel2_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CByte(229), CByte(229), CByte(215))
        _Panel2_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        _Panel2_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        _Panel2_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 182)
        _Panel2_Toolbars_Dock_Area_Bottom.Name = "_Panel2_Toolbars_Dock_Area_Bottom"
        _Panel2_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(483, 0)
        _Panel2_Toolbars_Dock_Area_Bottom.ToolbarsManager = UltraToolbarsManager1
        ' 
        ' _Panel2_Toolbars_Dock_Area_Top
        ' 
        _Panel2_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        _Panel2_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CByte(229), CByte(229), CByte(215))
        _Panel2_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        _Panel2_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        _Panel2_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        _Panel2_Toolbars_Dock_Area_Top.Name = "_Panel2_Toolbars_Dock_Area_Top"
        _Panel2_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(483, 20)
        _Panel2_Toolbars_Dock_Area_Top.ToolbarsManager = UltraToolbarsManager1
        ' 
        ' AxCaption1
        ' 
        AxCaption1.BackColor = System.Drawing.Color.White
        AxCaption1.Caption = "Konfigurace tiskového serveru"
        AxCaption1.Description = "Základní konfigurace tiskového serveru a připojení k databázím"
        AxCaption1.Dock = System.Windows.Forms.DockStyle.Top
        AxCaption1.Image = My.Resources.Resources.WebSystemSettings48
        AxCaption1.Location = New System.Drawing.Point(0, 0)
        AxCaption1.Name = "AxCaption1"
        AxCaption1.Size = New System.Drawing.Size(533, 75)
        AxCaption1.TabIndex = 2
        ' 
        ' GroupBox2
        ' 
        GroupBox2.Controls.Add(btnCRTest)
        GroupBox2.Location = New System.Drawing.Point(13, 446)
        GroupBox2.Name = "GroupBox2"
        GroupBox2.Size = New System.Drawing.Size(503, 55)
        GroupBox2.TabIndex = 24
        GroupBox2.TabStop = False
        GroupBox2.Text = "Crystal Report Test"
        ' 
        ' btnCRTest
        ' 
        btnCRTest.Location = New System.Drawing.Point(185, 20)
        btnCRTest.Name = "btnCRTest"
        btnCRTest.Size = New System.Drawing.Size(116, 23)
        btnCRTest.TabIndex = 0
        btnCRTest.Text = "Test "
        ' 
        ' frmAppSettings
        ' 
        AutoScaleDimensions = New System.Drawing.SizeF(6F, 13F)
        AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        ClientSize = New System.Drawing.Size(533, 777)
        Controls.Add(GroupBox2)
        Controls.Add(GroupBox1)
        Controls.Add(UltraGroupBox3)
        Controls.Add(AxCaption1)
        Controls.Add(Panel1)
        Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Name = "frmAppSettings"
        StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Text = "Konfigurace aplikace"
        Panel1.ResumeLayout(False)
        CType(UltraGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        UltraGroupBox3.ResumeLayout(False)
        UltraGroupBox3.PerformLayout()
        CType(chkSaveLastPrinter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(txtAlternativniIdentifikator, System.ComponentModel.ISupportInitialize).EndInit()
        CType(chkSaveLogToFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(txtDataFolderPath, System.ComponentModel.ISupportInitialize).EndInit()
        CType(nmTimerInterval, System.ComponentModel.ISupportInitialize).EndInit()
        CType(chkPrintCopySep, System.ComponentModel.ISupportInitialize).EndInit()
        CType(txtDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(chkAutoCreatedMappings, System.ComponentModel.ISupportInitialize).EndInit()
        CType(chkRunMinimalized, System.ComponentModel.ISupportInitialize).EndInit()
        GroupBox1.ResumeLayout(False)
        Panel2.ResumeLayout(False)
        CType(lstSQLConnections, System.ComponentModel.ISupportInitialize).EndInit()
        CType(UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        GroupBox2.ResumeLayout(False)
        ResumeLayout(False)
    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents AxCaption1 As AXCaption
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraGroupBox3 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkPrintCopySep As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents txtDescription As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkAutoCreatedMappings As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkRunMinimalized As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lstSQLConnections As Infragistics.Win.UltraWinListView.UltraListView
    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _Panel2_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _Panel2_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _Panel2_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _Panel2_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents UltraLabel11 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents nmTimerInterval As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents UltraLabel10 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtDataFolderPath As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel7 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkSaveLogToFile As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtAlternativniIdentifikator As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkSaveLastPrinter As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnCRTest As Infragistics.Win.Misc.UltraButton
End Class
End Namespace
