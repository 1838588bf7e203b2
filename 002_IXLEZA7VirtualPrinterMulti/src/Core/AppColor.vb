' Keeps per-window colours as colour text under the "WindowsColor" element of ConSetting, reached
' through one lazily created shared instance. Reading a window's colour finds the child node named
' after the window and parses its text. Writing it updates that node, or appends one when none
' exists, and then hands the same text to ConSetting.Set.
Imports System.Xml

Namespace Core
Public Class AppColor

    Private _list As New List(Of ValueName)

    ''' <summary>
    ''' Standardni list barev.
    ''' </summary>
    Public ReadOnly Property List() As List(Of ValueName)
        Get
            Return _list
        End Get
    End Property

    ''' <summary>
    ''' Aktualni barva pro dane okno (ziska se ze settingu).
    ''' </summary>
    ''' <value>[Nazev okna]</value>
    Public Property Setting(ByVal WindowName As String) As Color
        Get
            Dim oConElement As XmlElement = ConSetting.GetElement("WindowsColor")

            Dim oXmlNode As XmlNode = oConElement.SelectSingleNode(WindowName)

            If oXmlNode Is Nothing Then
                ' Returning Nothing from a Color property gives the default Color (Color.Empty),
                ' not white, so a window with no entry and a window with bad text come back
                ' differently.
                Return Nothing
            End If

            Dim sValue As String = oXmlNode.InnerText()
            Dim oColor As Color

            Try
                ' FromHtml takes text such as "#FF0000" or a colour name; text it cannot parse
                ' throws, and the catch turns that into white.
                oColor = ColorTranslator.FromHtml(sValue)
            Catch ex As Exception
                oColor = Color.White
            End Try
            Return oColor
        End Get
        Set(ByVal value As Color)
            Dim oConElement As XmlElement = ConSetting.GetElement("WindowsColor")

            Dim oXmlNode As XmlNode = oConElement.SelectSingleNode(WindowName)

            If oXmlNode Is Nothing Then
                oXmlNode = AddToSetting(value, WindowName)
            Else
                ' ToHtml gives a name for known colours (Color.Red becomes "Red") and "#RRGGBB"
                ' for others, so either form can be stored.
                oXmlNode.LastChild.Value = ColorTranslator.ToHtml(value)
            End If
            With oXmlNode
                ' ConSetting.Set gets the parent element's name, the window name and the text just
                ' written.
                ConSetting.Set(.ParentNode.Name, WindowName, .LastChild.Value)
            End With
        End Set
    End Property

    Private Function AddToSetting(ByVal value As Color, ByVal windowName As String) As XmlNode
        Dim oConElement As XmlElement = ConSetting.GetElement("WindowsColor")

        Return oConElement.AppendChild(ConSetting.CreateAttribute(windowName, ColorTranslator.ToHtml(value)))
    End Function

    Private Shared _current As AppColor

    ''' <summary>
    ''' Trida je Singleton (Jeji instance je prizpusobima zpusobem Singleton).
    ''' </summary>
    Public Shared ReadOnly Property Current() As AppColor
        Get
            ' The instance is built on first access; with the constructor private, this is the
            ' only way to obtain one.
            If _current Is Nothing Then
                _current = New AppColor()
            End If
            Return _current
        End Get
    End Property

    Private Sub New()
    End Sub
End Class
End Namespace
