' Stand-in for the Infragistics Win controls: the editors of Infragistics.Win.UltraWinEditors (combo, text with editor buttons, numeric, check, picture) on Windows Forms.
Namespace Infragistics.Win.UltraWinEditors

    ''' <summary>A ComboBox whose items are ValueListItems (DataValue and DisplayText); ValueChanged follows the selection.</summary>
    Public Class UltraComboEditor
        Inherits ComboBox
        Implements ISupportInitialize

        Private ReadOnly mItems As Global.Infragistics.Win.ValueListItemsCollection

        Public Event ValueChanged As EventHandler

        Public Sub New()
            mItems = New Global.Infragistics.Win.ValueListItemsCollection(MyBase.Items)
        End Sub

        Public Shadows ReadOnly Property Items As Global.Infragistics.Win.ValueListItemsCollection
            Get
                Return mItems
            End Get
        End Property

        Public Shadows ReadOnly Property SelectedItem As Global.Infragistics.Win.ValueListItem
            Get
                Return TryCast(MyBase.SelectedItem, Global.Infragistics.Win.ValueListItem)
            End Get
        End Property

        Public Shadows Property DropDownStyle As Global.Infragistics.Win.DropDownStyle
            Get
                Return If(MyBase.DropDownStyle = ComboBoxStyle.DropDownList, Global.Infragistics.Win.DropDownStyle.DropDownList, Global.Infragistics.Win.DropDownStyle.DropDown)
            End Get
            Set(value As Global.Infragistics.Win.DropDownStyle)
                MyBase.DropDownStyle = If(value = Global.Infragistics.Win.DropDownStyle.DropDownList, ComboBoxStyle.DropDownList, ComboBoxStyle.DropDown)
            End Set
        End Property

        ''' <summary>
        ''' ValueChanged is raised only when the selected index changes, so typing free text in
        ''' DropDown style raises none here, unlike the real editor.
        ''' </summary>
        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A button shown at the right of an UltraTextEditor; a click raises EditorButtonClick.</summary>
    Public Class EditorButton
        Public Property Key As String
        Public Property Text As String
        ''' <summary>
        ''' Never read by AddEditorButton, so every button is a plain Windows Forms button, unlike
        ''' the real editor, which draws it in this style.
        ''' </summary>
        Public Property ButtonStyle As Global.Infragistics.Win.UIElementButtonStyle

        Public Sub New(key As String)
            Me.Key = key
        End Sub
    End Class

    Public Class EditorButtonEventArgs
        Inherits EventArgs

        Public ReadOnly Property Button As EditorButton

        Public Sub New(button As EditorButton)
            Me.Button = button
        End Sub
    End Class

    Public Class EditorButtonsCollection
        Private ReadOnly mOwner As UltraTextEditor

        Friend Sub New(owner As UltraTextEditor)
            mOwner = owner
        End Sub

        Public Sub Add(button As EditorButton)
            mOwner.AddEditorButton(button)
        End Sub
    End Class

    ''' <summary>A TextBox with the editor buttons of ButtonsRight docked at its right.</summary>
    Public Class UltraTextEditor
        Inherits UserControl
        Implements ISupportInitialize

        Private ReadOnly mTextBox As TextBox
        Private mAppearance As Global.Infragistics.Win.Appearance

        Public Event ValueChanged As EventHandler
        Public Event EditorButtonClick(sender As Object, e As EditorButtonEventArgs)

        Public ReadOnly Property ButtonsRight As EditorButtonsCollection

        Public Sub New()
            mTextBox = New TextBox With {.Dock = DockStyle.Fill}
            AddHandler mTextBox.TextChanged, AddressOf TextBox_TextChanged
            Controls.Add(mTextBox)
            ButtonsRight = New EditorButtonsCollection(Me)
        End Sub

        Private Sub TextBox_TextChanged(sender As Object, e As EventArgs)
            OnTextChanged(e)
            RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End Sub

        Friend Sub AddEditorButton(button As EditorButton)
            Dim caption As String = If(String.IsNullOrEmpty(button.Text), "...", button.Text)
            Dim b As New CaptionButton With {.Caption = caption, .Dock = DockStyle.Right, .TabStop = False}
            b.Width = Math.Max(22, TextRenderer.MeasureText(caption, Font).Width + 12)
            AddHandler b.Click, Sub(s, e) RaiseEvent EditorButtonClick(Me, New EditorButtonEventArgs(button))
            Controls.Add(b)
        End Sub

        ' Mono's Button leaves out its text below 23 pixels of height, so the caption is drawn here.
        Private Class CaptionButton
            Inherits Button

            Public Property Caption As String

            Protected Overrides Sub OnPaint(e As PaintEventArgs)
                MyBase.OnPaint(e)
                TextRenderer.DrawText(e.Graphics, Caption, Font, ClientRectangle, If(Enabled, ForeColor, SystemColors.GrayText), TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            End Sub
        End Class

        Public Overrides Property Text As String
            Get
                If mTextBox Is Nothing Then Return MyBase.Text
                Return mTextBox.Text
            End Get
            Set(value As String)
                If mTextBox Is Nothing Then
                    MyBase.Text = value
                Else
                    mTextBox.Text = value
                End If
            End Set
        End Property

        Public Property Value As Object
            Get
                Return Text
            End Get
            Set(value As Object)
                Text = If(value Is Nothing, "", value.ToString())
            End Set
        End Property

        Public Property MaxLength As Integer
            Get
                Return mTextBox.MaxLength
            End Get
            Set(value As Integer)
                mTextBox.MaxLength = value
            End Set
        End Property

        Public Property PasswordChar As Char
            Get
                Return mTextBox.PasswordChar
            End Get
            Set(value As Char)
                mTextBox.PasswordChar = value
            End Set
        End Property

        Public Property [ReadOnly] As Boolean
            Get
                Return mTextBox.ReadOnly
            End Get
            Set(value As Boolean)
                mTextBox.ReadOnly = value
            End Set
        End Property

        Public Property Appearance As Global.Infragistics.Win.Appearance
            Get
                Return mAppearance
            End Get
            Set(value As Global.Infragistics.Win.Appearance)
                mAppearance = value
                If value IsNot Nothing Then value.ApplyTo(Me)
            End Set
        End Property

        Public Overrides Property BackColor As Color
            Get
                Return MyBase.BackColor
            End Get
            Set(value As Color)
                MyBase.BackColor = value
                If mTextBox IsNot Nothing Then mTextBox.BackColor = value
            End Set
        End Property

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            mTextBox.Focus()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A NumericUpDown whose Value is an Integer kept between MinValue and MaxValue.</summary>
    Public Class UltraNumericEditor
        Inherits NumericUpDown

        ''' <summary>
        ''' MaskInput and PromptChar are only stored here, so input is not masked, unlike the real
        ''' editor, which formats and limits typing by the mask.
        ''' </summary>
        Public Property MaskInput As String
        Public Property PromptChar As Char
        ''' <summary>
        ''' Only stored: NumericUpDown always shows its spin buttons, while the real editor can hide
        ''' them by this style.
        ''' </summary>
        Public Property SpinButtonDisplayStyle As Global.Infragistics.Win.ButtonDisplayStyle

        Public Property MinValue As Object
            Get
                Return CInt(Minimum)
            End Get
            Set(value As Object)
                Minimum = CDec(value)
            End Set
        End Property

        Public Property MaxValue As Object
            Get
                Return CInt(Maximum)
            End Get
            Set(value As Object)
                Maximum = CDec(value)
            End Set
        End Property

        Public Shadows Property Value As Object
            Get
                Return CInt(MyBase.Value)
            End Get
            Set(value As Object)
                MyBase.Value = Math.Min(Maximum, Math.Max(Minimum, CDec(value)))
            End Set
        End Property
    End Class

    Public Class UltraCheckEditor
        Inherits CheckBox
        Implements ISupportInitialize

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A PictureBox that centres its Image.</summary>
    Public Class UltraPictureBox
        Inherits PictureBox

        ''' <summary>
        ''' Appearance, BorderShadowColor and TextRenderingMode are only stored and never drawn
        ''' here, unlike the real control, which paints with them.
        ''' </summary>
        Public Property Appearance As Global.Infragistics.Win.Appearance
        Public Property BorderShadowColor As Color
        Public Property TextRenderingMode As Global.Infragistics.Win.TextRenderingMode

        Public Sub New()
            SizeMode = PictureBoxSizeMode.CenterImage
        End Sub
    End Class

End Namespace
