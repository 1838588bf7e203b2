' Stand-in for the Infragistics Win controls: UltraListView (Infragistics.Win.UltraWinListView) on a Windows Forms ListView.
Namespace Infragistics.Win.UltraWinListView

    Public Enum UltraListViewStyle
        List
    End Enum

    Public Enum SelectionType
        [Default]
        [Single]
    End Enum

    ''' <summary>An item: Value is the text shown, Key identifies it.</summary>
    Public Class UltraListViewItem
        Inherits ListViewItem

        Public Property Key As String

        ''' <summary>
        ''' Value gives back the text, not the object that was set: setting 5 reads back "5", and
        ''' Nothing reads back an empty string. UltraListViewItem keeps the object itself.
        ''' </summary>
        Public Property Value As Object
            Get
                Return Text
            End Get
            Set(value As Object)
                Text = If(value Is Nothing, "", value.ToString())
            End Set
        End Property
    End Class

    Public Class UltraListViewItemsCollection
        Private ReadOnly mOwner As UltraListView

        Friend Sub New(owner As UltraListView)
            mOwner = owner
        End Sub

        Public Function Add(item As UltraListViewItem) As UltraListViewItem
            ' The image index is set only when an item is added, so items added before
            ' DefaultImage is set show no image in this stub, whereas UltraListView shows the
            ' default image on every item.
            If mOwner.SmallImageList IsNot Nothing Then item.ImageIndex = 0
            mOwner.BaseItems.Add(item)
            Return item
        End Function

        Public Sub Clear()
            mOwner.BaseItems.Clear()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return mOwner.BaseItems.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As UltraListViewItem
            Get
                Return DirectCast(mOwner.BaseItems(index), UltraListViewItem)
            End Get
        End Property
    End Class

    Public Class UltraListViewSelectedItemsCollection
        Private ReadOnly mOwner As UltraListView

        Friend Sub New(owner As UltraListView)
            mOwner = owner
        End Sub

        ''' <summary>
        ''' Selects the item and raises ItemSelectionChanged, also before the list has a handle (a form
        ''' filling its list in its constructor), when Mono's ListView raises nothing itself.
        ''' </summary>
        Public Sub Add(item As UltraListViewItem)
            item.Selected = True
            If Not mOwner.IsHandleCreated Then mOwner.RaiseItemSelectionChanged()
        End Sub

        ' Read from the items, as Mono's SelectedItems stays empty until the list has a handle.
        Private ReadOnly Property Selected As List(Of ListViewItem)
            Get
                Return mOwner.BaseItems.Cast(Of ListViewItem).Where(Function(i) i.Selected).ToList()
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Selected.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As UltraListViewItem
            Get
                Return DirectCast(Selected(index), UltraListViewItem)
            End Get
        End Property
    End Class

    Public Class UltraListViewItemSettings
        Private ReadOnly mOwner As UltraListView
        Private mDefaultImage As Image
        Private mSelectionType As SelectionType

        Friend Sub New(owner As UltraListView)
            mOwner = owner
        End Sub

        ''' <summary>The image shown by every item.</summary>
        Public Property DefaultImage As Image
            Get
                Return mDefaultImage
            End Get
            Set(value As Image)
                mDefaultImage = value
                If value Is Nothing Then
                    mOwner.SmallImageList = Nothing
                Else
                    Dim images As New ImageList With {.ColorDepth = ColorDepth.Depth32Bit, .ImageSize = value.Size}
                    images.Images.Add(value)
                    mOwner.SmallImageList = images
                End If
            End Set
        End Property

        Public Property SelectionType As SelectionType
            Get
                Return mSelectionType
            End Get
            Set(value As SelectionType)
                mSelectionType = value
                mOwner.MultiSelect = (value <> SelectionType.Single)
            End Set
        End Property
    End Class

    Public Class ItemDoubleClickEventArgs
        Inherits EventArgs

        Public ReadOnly Property Item As UltraListViewItem

        Public Sub New(item As UltraListViewItem)
            Me.Item = item
        End Sub
    End Class

    Public Class ItemSelectionChangedEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>A ListView of UltraListViewItems; raises ItemDoubleClick and ItemSelectionChanged.</summary>
    Public Class UltraListView
        Inherits ListView
        Implements ISupportInitialize

        Public Event ItemDoubleClick(sender As Object, e As ItemDoubleClickEventArgs)
        Public Shadows Event ItemSelectionChanged(sender As Object, e As ItemSelectionChangedEventArgs)

        Public Shadows ReadOnly Property Items As UltraListViewItemsCollection
        Public Shadows ReadOnly Property SelectedItems As UltraListViewSelectedItemsCollection
        Public ReadOnly Property ItemSettings As UltraListViewItemSettings

        Public Sub New()
            Items = New UltraListViewItemsCollection(Me)
            SelectedItems = New UltraListViewSelectedItemsCollection(Me)
            ItemSettings = New UltraListViewItemSettings(Me)
            MyBase.View = System.Windows.Forms.View.List
            HideSelection = False
        End Sub

        Friend ReadOnly Property BaseItems As ListViewItemCollection
            Get
                Return MyBase.Items
            End Get
        End Property

        Public Shadows Property View As UltraListViewStyle
            Get
                ' The value set is ignored and List is always given back, whereas UltraListView
                ' also offers other styles, such as Details.
                Return UltraListViewStyle.List
            End Get
            Set(value As UltraListViewStyle)
                MyBase.View = System.Windows.Forms.View.List
            End Set
        End Property

        Friend Sub RaiseItemSelectionChanged()
            RaiseEvent ItemSelectionChanged(Me, New ItemSelectionChangedEventArgs)
        End Sub

        Protected Overrides Sub OnItemSelectionChanged(e As ListViewItemSelectionChangedEventArgs)
            MyBase.OnItemSelectionChanged(e)
            RaiseEvent ItemSelectionChanged(Me, New ItemSelectionChangedEventArgs)
        End Sub

        Protected Overrides Sub OnDoubleClick(e As EventArgs)
            MyBase.OnDoubleClick(e)
            Dim p As Point = PointToClient(MousePosition)
            Dim hit As UltraListViewItem = TryCast(GetItemAt(p.X, p.Y), UltraListViewItem)
            If hit IsNot Nothing Then RaiseEvent ItemDoubleClick(Me, New ItemDoubleClickEventArgs(hit))
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
