' Holds manufacturer id and name pairs, and a lookup result that groups items under an OE value
' and a manufacturer.
Namespace RALMETECLaximo
	Public Class LaximoManufacturers
        Public Property ID As Int32
        Public Property Name As String

		Sub New(ByVal id As Int32, ByVal name As String)
            Me.ID = id
            Me.Name = name
        End Sub

	End Class

    Public Class LaximoResult
        Public Property OE As String
        Public Property Manufacturer As String
        Public Property Items As New List(Of LaximoItem)
        Sub New(ByVal oe As String, ByVal manufacturer As String)
            Me.OE = oe
            Me.Manufacturer = manufacturer
        End Sub

        ''' <summary>
        ''' Returns the first item whose Code equals code, or Nothing when no item matches.
        ''' </summary>
        Public Function GetItemByCode(code As String) As LaximoItem
            Return Items.Find(Function(c) c.Code = code)
        End Function
    End Class

End Namespace
