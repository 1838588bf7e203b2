' Review post with author, company, subject, body and creation time, plus ToB2CXml, which writes a
' list of posts into a given XmlDocument. ToB2CXml reads only its posts argument, not the instance
' it is called on. It returns a new, unattached element holding one Post child per review, in list
' order, so the caller must append it to the document. An empty list gives an element with no
' children.
Namespace RALMETEC
Public Class ReviewPost
    Public Property Name As String
    Public Property Company As String
    Public Property Subject As String
    Public Property Body As String
    Public Property Created As DateTime

    Public Sub New()
        Me.Name = Name
        Me.Company = Company
        Me.Subject = Subject
        Me.Body = Body
        Me.Created = Created
    End Sub
    Public Sub New(ByVal name As String, ByVal company As String, ByVal subject As String, ByVal body As String, ByVal created As DateTime)
        Me.Name = name
        Me.Company = company
        Me.Subject = subject
        Me.Body = body
        Me.Created = created
    End Sub


    Public Function ToB2CXml(doc As Xml.XmlDocument, ByVal elementName As String, ByVal posts As List(Of ReviewPost)) As Xml.XmlElement
        Dim Catalog = doc.CreateElement(elementName)
        For Each review As ReviewPost In posts
            Dim parent = doc.CreateElement("Post")
            ' Company takes precedence for the Name element; the person's name is used only when
            ' Company is empty.
            If review.Company.ToString() <> "" Then
                Dim el = doc.CreateElement("Name")
                el.InnerText = review.Company
                parent.AppendChild(el)
            Else
                Dim el = doc.CreateElement("Name")
                el.InnerText = review.Name
                parent.AppendChild(el)
            End If

            Dim subje = doc.CreateElement("Subject")
            subje.InnerText = review.Subject
            parent.AppendChild(subje)

            Dim body = doc.CreateElement("Body")
            body.InnerText = review.Body
            parent.AppendChild(body)

            Dim created = doc.CreateElement("Created")
            ' The date text uses a fixed custom pattern rather than a culture's standard date
            ' format.
            created.InnerText = DateTime.Parse(review.Created).ToString("d.M.yyyy mm:HH")
            parent.AppendChild(created)

            Catalog.AppendChild(parent)
        Next
        Return Catalog
    End Function


End Class
End Namespace
