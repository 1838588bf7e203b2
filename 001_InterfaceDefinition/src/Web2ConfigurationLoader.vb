''' <summary>
''' Reads a shop configuration file: the XML form of WEB2Configuration as XmlSerializer writes it
''' (root element WEB2Configuration, one child element per property). A property missing from the
''' file keeps the default of its initializer. Errors (unreadable file, bad XML) are not caught.
''' </summary>
Public Class Web2ConfigurationLoader

    Public Shared Function Load(ConfigFile As String) As WEB2Configuration
        Dim serializer As New Xml.Serialization.XmlSerializer(GetType(WEB2Configuration))
        Using reader As New IO.StreamReader(ConfigFile)
            Return CType(serializer.Deserialize(reader), WEB2Configuration)
        End Using
    End Function

End Class
