''' <summary>
''' Exposes a caption label, a description label and a picture as plain properties, each reading and
''' writing the child control directly with no copy kept here. Every resize forces the height back
''' to 75, so only the width follows the layout, and any error from that assignment is swallowed.
''' </summary>
Public Class AXCaption
    Public Property Caption() As String
        Get
            Caption = Me.LblCaption.Text
        End Get
        Set(ByVal value As String)
            Me.LblCaption.Text = value
        End Set
    End Property

    Public Property Description() As String
        Get
            Description = Me.LblDescription.Text
        End Get
        Set(ByVal value As String)
            Me.LblDescription.Text = value
        End Set
    End Property

    Public Property Image() As System.Drawing.Image
        Get
            Image = Me.ImgCaption.Image
        End Get
        Set(ByVal value As System.Drawing.Image)
            Me.ImgCaption.Image = value
        End Set
    End Property


    Private Sub AXCaption_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            Me.Height = 75
        Catch

        End Try
    End Sub
End Class
