Imports System.Xml

Namespace Core
''' <summary>
''' Application settings kept as XML elements in consetting.cfg in the application folder; each
''' group (for example WindowsColor) is an element under the root and each entry a child element
''' holding its text.
''' </summary>
Public Class ConSetting
    Private Shared iDoc As XmlDocument

    Private Shared ReadOnly Property FilePath As String
        Get
            Return My.Application.Info.DirectoryPath & "\consetting.cfg"
        End Get
    End Property

    Private Shared ReadOnly Property Doc As XmlDocument
        Get
            If iDoc Is Nothing Then
                iDoc = New XmlDocument
                If IO.File.Exists(FilePath) Then
                    iDoc.Load(FilePath)
                Else
                    iDoc.AppendChild(iDoc.CreateElement("Settings"))
                End If
            End If
            Return iDoc
        End Get
    End Property

    ''' <summary>
    ''' Returns the group element, created empty when it does not exist yet.
    ''' </summary>
    Public Shared Function GetElement(ByVal Name As String) As XmlElement
        Dim oElement As XmlElement = Doc.DocumentElement.SelectSingleNode(Name)
        If oElement Is Nothing Then oElement = Doc.DocumentElement.AppendChild(Doc.CreateElement(Name))
        Return oElement
    End Function

    ''' <summary>
    ''' Builds an entry element holding Value; the caller appends it to its group.
    ''' </summary>
    Public Shared Function CreateAttribute(ByVal Name As String, ByVal Value As String) As XmlNode
        Dim oElement As XmlElement = Doc.CreateElement(Name)
        oElement.InnerText = Value
        Return oElement
    End Function

    Public Shared Sub [Set](ByVal ElementName As String, ByVal Name As String, ByVal Value As String)
        Dim oElement As XmlElement = GetElement(ElementName)
        Dim oNode As XmlNode = oElement.SelectSingleNode(Name)
        If oNode Is Nothing Then oNode = oElement.AppendChild(CreateAttribute(Name, Value))
        oNode.InnerText = Value
        Doc.Save(FilePath)
    End Sub
End Class

''' <summary>
''' A value with its display name.
''' </summary>
Public Class ValueName
    Public Property Value As Object
    Public Property Name As String
End Class
End Namespace
