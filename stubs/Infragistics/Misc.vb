' Stand-in for the Infragistics Win controls: UltraLabel, UltraButton and UltraGroupBox (Infragistics.Win.Misc) on Windows Forms.
Namespace Infragistics.Win.Misc

    ''' <summary>A Label; its Appearance gives colours, font and an image drawn left of the text.</summary>
    Public Class UltraLabel
        Inherits Label

        Private mAppearance As Global.Infragistics.Win.Appearance

        ''' <summary>
        ''' These are only stored and not used by this stub, whereas UltraLabel draws its border and
        ''' text by them.
        ''' </summary>
        Public Property BorderStyleOuter As Global.Infragistics.Win.UIElementBorderStyle
        Public Property TextRenderingMode As Global.Infragistics.Win.TextRenderingMode
        Public Property UseFlatMode As Global.Infragistics.Win.DefaultableBoolean
        Public Property UseOsThemes As Global.Infragistics.Win.DefaultableBoolean

        Public Property Appearance As Global.Infragistics.Win.Appearance
            Get
                Return mAppearance
            End Get
            Set(value As Global.Infragistics.Win.Appearance)
                mAppearance = value
                If IsHandleCreated Then ApplyAppearance()
            End Set
        End Property

        Private ReadOnly Property AppearanceImage As Image
            Get
                If mAppearance Is Nothing Then Return Nothing
                Return TryCast(mAppearance.Image, Image)
            End Get
        End Property

        ' Applied once the designer has set everything, so that the appearance's font wins over Font.
        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            MyBase.OnHandleCreated(e)
            ApplyAppearance()
        End Sub

        Private Sub ApplyAppearance()
            If mAppearance Is Nothing Then Return
            mAppearance.ApplyTo(Me)
            Dim img As Image = AppearanceImage
            If img IsNot Nothing Then Padding = New Padding(img.Width + 4, Padding.Top, Padding.Right, Padding.Bottom)
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim img As Image = AppearanceImage
            If img IsNot Nothing Then e.Graphics.DrawImage(img, 0, 0, img.Width, img.Height)
        End Sub
    End Class

    Public Class UltraButton
        Inherits Button
    End Class

    Public Class UltraGroupBox
        Inherits GroupBox
        Implements ISupportInitialize

        ''' <summary>
        ''' This is only stored, and the box is drawn as a plain GroupBox, whereas UltraGroupBox
        ''' draws with its Appearance.
        ''' </summary>
        Public Property Appearance As Global.Infragistics.Win.Appearance

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
