' Stand-in for the Infragistics Win controls: Appearance, FontData, the value list items of the combo editor and the shared enums.
Namespace Infragistics.Win

    Public Enum DefaultableBoolean
        [Default]
        [True]
        [False]
    End Enum

    Public Enum DropDownStyle
        [Default]
        DropDown
        DropDownList
    End Enum

    Public Enum UIElementBorderStyle
        [Default]
        None
        Solid
        Dotted
    End Enum

    Public Enum UIElementButtonStyle
        [Default]
        Button
        ButtonSoft
    End Enum

    Public Enum ButtonDisplayStyle
        OnMouseEnter
        Always
    End Enum

    Public Enum TextRenderingMode
        [Default]
        GDIPlus
    End Enum

    Public Enum HAlign
        [Default]
        Center
    End Enum

    Public Enum VAlign
        [Default]
        Middle
    End Enum

    Public Enum GradientStyle
        [Default]
        Vertical
        Horizontal
        Elliptical
    End Enum

    Public Enum GradientAlignment
        [Default]
        Element
    End Enum

    Public Enum TextTrimming
        [Default]
        EllipsisCharacter
    End Enum

    Public Enum HeaderStyle
        [Default]
        WindowsXPCommand
    End Enum

    ''' <summary>Look of an element. The controls use BackColor, ForeColor, Image and FontData; the rest is stored.</summary>
    Public Class Appearance
        Public Property BackColor As Color = Color.Empty
        Public Property BackColor2 As Color = Color.Empty
        Public Property BackGradientAlignment As GradientAlignment
        Public Property BackGradientStyle As GradientStyle
        Public Property BorderColor As Color = Color.Empty
        Public Property ForeColor As Color = Color.Empty
        Public Property Image As Object
        Public Property ImageHAlign As HAlign
        Public Property ImageVAlign As VAlign
        Public Property TextHAlignAsString As String
        Public Property TextTrimming As TextTrimming
        Public ReadOnly Property FontData As New FontData

        ''' <summary>Gives the control the colours and the font this appearance sets.</summary>
        Friend Sub ApplyTo(c As Control)
            If BackColor <> Color.Empty Then c.BackColor = BackColor
            If ForeColor <> Color.Empty Then c.ForeColor = ForeColor
            ' Of the FontData, this stub applies only Name, SizeInPoints and BoldAsString, and
            ' only when at least one of them is set. Infragistics' FontData also carries italic,
            ' underline and strikeout, and this stub has no properties for them.
            If FontData.Name IsNot Nothing OrElse FontData.BoldAsString IsNot Nothing OrElse FontData.SizeInPoints > 0 Then
                Dim f As Font = c.Font
                Dim style As FontStyle = f.Style
                If FontData.BoldAsString IsNot Nothing Then
                    style = If(String.Equals(FontData.BoldAsString, "True", StringComparison.OrdinalIgnoreCase), style Or FontStyle.Bold, style And Not FontStyle.Bold)
                End If
                c.Font = New Font(If(FontData.Name, f.FontFamily.Name), If(FontData.SizeInPoints > 0, FontData.SizeInPoints, f.SizeInPoints), style)
            End If
        End Sub
    End Class

    Public Class FontData
        Public Property BoldAsString As String
        Public Property Name As String
        Public Property SizeInPoints As Single
    End Class

    ''' <summary>An item of UltraComboEditor: the value kept and the text shown.</summary>
    Public Class ValueListItem
        Public Property DataValue As Object
        Public Property DisplayText As String

        Public Sub New(dataValue As Object, displayText As String)
            Me.DataValue = dataValue
            Me.DisplayText = displayText
        End Sub

        Public Overrides Function ToString() As String
            Return DisplayText
        End Function
    End Class

    ''' <summary>The Items of UltraComboEditor, kept in the items of the combo box itself.</summary>
    Public Class ValueListItemsCollection
        Private ReadOnly mItems As ComboBox.ObjectCollection

        Friend Sub New(items As ComboBox.ObjectCollection)
            mItems = items
        End Sub

        Public Function Add(dataValue As Object) As ValueListItem
            Return Add(dataValue, If(dataValue Is Nothing, "", dataValue.ToString()))
        End Function

        Public Function Add(dataValue As Object, displayText As String) As ValueListItem
            Dim item As New ValueListItem(dataValue, displayText)
            mItems.Add(item)
            Return item
        End Function

        Public Sub Clear()
            mItems.Clear()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return mItems.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As ValueListItem
            Get
                Return DirectCast(mItems(index), ValueListItem)
            End Get
        End Property
    End Class

End Namespace
