<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AXCaption
	Inherits System.Windows.Forms.UserControl

	'UserControl overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If components IsNot Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LblDescription As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ImgCaption As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents LblCaption As Infragistics.Win.Misc.UltraLabel

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Me.LblDescription = New Infragistics.Win.Misc.UltraLabel()
		Me.Panel1 = New System.Windows.Forms.Panel()
		Me.LblCaption = New Infragistics.Win.Misc.UltraLabel()
		Me.ImgCaption = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
		Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
		Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
		Me.Panel1.SuspendLayout()
		CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'LblDescription
		'
		Appearance1.FontData.BoldAsString = "False"
		Appearance1.FontData.SizeInPoints = 8.25!
		Appearance1.ForeColor = System.Drawing.Color.Gray
		Me.LblDescription.Appearance = Appearance1
		Me.LblDescription.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.None
		Me.LblDescription.Dock = System.Windows.Forms.DockStyle.Fill
		Me.LblDescription.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
		Me.LblDescription.Location = New System.Drawing.Point(70, 37)
		Me.LblDescription.Name = "LblDescription"
		Me.LblDescription.Size = New System.Drawing.Size(613, 32)
		Me.LblDescription.TabIndex = 3
		Me.LblDescription.Text = "---"
		Me.LblDescription.TextRenderingMode = Infragistics.Win.TextRenderingMode.GDIPlus
		Me.LblDescription.UseMnemonic = False
		'
		'Panel1
		'
		Me.Panel1.Controls.Add(Me.LblDescription)
		Me.Panel1.Controls.Add(Me.LblCaption)
		Me.Panel1.Controls.Add(Me.ImgCaption)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Panel1.Location = New System.Drawing.Point(0, 0)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Padding = New System.Windows.Forms.Padding(15, 15, 15, 5)
		Me.Panel1.Size = New System.Drawing.Size(698, 74)
		Me.InboxControlStyler1.SetStyleSettings(Me.Panel1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
		Me.Panel1.TabIndex = 5
		'
		'LblCaption
		'
		Me.LblCaption.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.None
		Me.LblCaption.Dock = System.Windows.Forms.DockStyle.Top
		Me.LblCaption.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
		Me.LblCaption.Location = New System.Drawing.Point(70, 15)
		Me.LblCaption.Name = "LblCaption"
		Me.LblCaption.Size = New System.Drawing.Size(613, 22)
		Me.LblCaption.TabIndex = 4
		Me.LblCaption.Text = "---"
		Me.LblCaption.TextRenderingMode = Infragistics.Win.TextRenderingMode.GDIPlus
		Me.LblCaption.UseFlatMode = Infragistics.Win.DefaultableBoolean.[False]
		Me.LblCaption.UseMnemonic = False
		Me.LblCaption.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
		'
		'ImgCaption
		'
		Appearance2.ImageHAlign = Infragistics.Win.HAlign.Center
		Appearance2.ImageVAlign = Infragistics.Win.VAlign.Middle
		Me.ImgCaption.Appearance = Appearance2
		Me.ImgCaption.BorderShadowColor = System.Drawing.Color.Empty
		Me.ImgCaption.Dock = System.Windows.Forms.DockStyle.Left
		Me.ImgCaption.Location = New System.Drawing.Point(15, 15)
		Me.ImgCaption.Name = "ImgCaption"
		Me.ImgCaption.Size = New System.Drawing.Size(55, 54)
		Me.ImgCaption.TabIndex = 5
		Me.ImgCaption.TextRenderingMode = Infragistics.Win.TextRenderingMode.GDIPlus
		'
		'UltraLabel1
		'
		Appearance3.BackColor = System.Drawing.Color.DeepSkyBlue
		Appearance3.BackColor2 = System.Drawing.Color.SteelBlue
		Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
		Me.UltraLabel1.Appearance = Appearance3
		Me.UltraLabel1.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.None
		Me.UltraLabel1.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.UltraLabel1.Location = New System.Drawing.Point(0, 74)
		Me.UltraLabel1.Name = "UltraLabel1"
		Me.UltraLabel1.Size = New System.Drawing.Size(698, 1)
		Me.UltraLabel1.TabIndex = 7
		Me.UltraLabel1.TextRenderingMode = Infragistics.Win.TextRenderingMode.GDIPlus
		Me.UltraLabel1.UseFlatMode = Infragistics.Win.DefaultableBoolean.[False]
		Me.UltraLabel1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
		'
		'InboxControlStyler1
		'
		Me.InboxControlStyler1.ApplyAppStyling = Infragistics.Win.AppStyling.Runtime.ApplyAppStyling.Never
		'
		'AXCaption
		'
		Me.BackColor = System.Drawing.Color.White
		Me.Controls.Add(Me.Panel1)
		Me.Controls.Add(Me.UltraLabel1)
		Me.Name = "AXCaption"
		Me.Size = New System.Drawing.Size(698, 75)
		Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
		Me.Panel1.ResumeLayout(False)
		CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub

End Class
