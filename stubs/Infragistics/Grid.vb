' Stand-in for the Infragistics Win controls: UltraGrid (Infragistics.Win.UltraWinGrid) on a Windows Forms DataGridView.
Namespace Infragistics.Win.UltraWinGrid

    Public Enum CellClickAction
        [Default]
        EditAndSelectText
        RowSelect
    End Enum

    Public Enum HeaderClickAction
        [Default]
        SortMulti
    End Enum

    Public Enum ScrollBounds
        [Default]
        ScrollToFill
    End Enum

    Public Enum ScrollStyle
        [Default]
        Immediate
    End Enum

    Public Enum SelectType
        [Default]
        Extended
    End Enum

    Public Enum AutoFitStyle
        None
        ExtendLastColumn
    End Enum

    Public Class GroupByBox
        Public Property Appearance As Global.Infragistics.Win.Appearance
        Public Property BandLabelAppearance As Global.Infragistics.Win.Appearance
        Public Property BorderStyle As Global.Infragistics.Win.UIElementBorderStyle
        Public Property PromptAppearance As Global.Infragistics.Win.Appearance
    End Class

    ''' <summary>Row behaviour of the grid: CellClickAction, SelectTypeRow and RowSelectors act on the DataGridView.</summary>
    Public Class UltraGridOverride
        Private ReadOnly mGrid As UltraGrid
        Private mCellClickAction As CellClickAction
        Private mSelectTypeRow As SelectType
        Private mRowSelectors As Global.Infragistics.Win.DefaultableBoolean

        ''' <summary>
        ''' These appearance, border, padding and header-click settings are only stored and change
        ''' nothing on the DataGridView in this stub, unlike UltraGrid, which draws and sorts by
        ''' them.
        ''' </summary>
        Public Property ActiveCellAppearance As Global.Infragistics.Win.Appearance
        Public Property ActiveRowAppearance As Global.Infragistics.Win.Appearance
        Public Property BorderStyleCell As Global.Infragistics.Win.UIElementBorderStyle
        Public Property BorderStyleRow As Global.Infragistics.Win.UIElementBorderStyle
        Public Property CardAreaAppearance As Global.Infragistics.Win.Appearance
        Public Property CellAppearance As Global.Infragistics.Win.Appearance
        Public Property CellPadding As Integer
        Public Property GroupByRowAppearance As Global.Infragistics.Win.Appearance
        Public Property HeaderAppearance As Global.Infragistics.Win.Appearance
        Public Property HeaderClickAction As HeaderClickAction
        Public Property HeaderStyle As Global.Infragistics.Win.HeaderStyle
        Public Property RowAppearance As Global.Infragistics.Win.Appearance
        Public Property TemplateAddRowAppearance As Global.Infragistics.Win.Appearance

        Friend Sub New(grid As UltraGrid)
            mGrid = grid
        End Sub

        ''' <summary>RowSelect: a click selects the whole row and cells are not edited.</summary>
        Public Property CellClickAction As CellClickAction
            Get
                Return mCellClickAction
            End Get
            Set(value As CellClickAction)
                mCellClickAction = value
                Dim rowSelect As Boolean = (value = CellClickAction.RowSelect)
                mGrid.SelectionMode = If(rowSelect, DataGridViewSelectionMode.FullRowSelect, DataGridViewSelectionMode.RowHeaderSelect)
                mGrid.ReadOnly = rowSelect
            End Set
        End Property

        ''' <summary>Extended: several rows can be selected.</summary>
        Public Property SelectTypeRow As SelectType
            Get
                Return mSelectTypeRow
            End Get
            Set(value As SelectType)
                mSelectTypeRow = value
                mGrid.MultiSelect = (value = SelectType.Extended)
            End Set
        End Property

        Public Property RowSelectors As Global.Infragistics.Win.DefaultableBoolean
            Get
                Return mRowSelectors
            End Get
            Set(value As Global.Infragistics.Win.DefaultableBoolean)
                mRowSelectors = value
                mGrid.RowHeadersVisible = (value <> Global.Infragistics.Win.DefaultableBoolean.False)
            End Set
        End Property
    End Class

    Public Class UltraGridColumnHeader
        Private ReadOnly mColumn As DataGridViewColumn

        Friend Sub New(column As DataGridViewColumn)
            mColumn = column
        End Sub

        Public Property Caption As String
            Get
                Return mColumn.HeaderText
            End Get
            Set(value As String)
                mColumn.HeaderText = value
            End Set
        End Property

        ''' <summary>The column's place from the left; past the last place it goes last.</summary>
        Public Property VisiblePosition As Integer
            Get
                Return mColumn.DisplayIndex
            End Get
            Set(value As Integer)
                mColumn.DisplayIndex = Math.Min(value, mColumn.DataGridView.Columns.Count - 1)
            End Set
        End Property
    End Class

    Public Class UltraGridColumn
        Private ReadOnly mColumn As DataGridViewColumn

        Friend Sub New(column As DataGridViewColumn)
            mColumn = column
        End Sub

        Public ReadOnly Property Header As UltraGridColumnHeader
            Get
                Return New UltraGridColumnHeader(mColumn)
            End Get
        End Property

        Public Property Width As Integer
            Get
                Return mColumn.Width
            End Get
            Set(value As Integer)
                mColumn.Width = value
            End Set
        End Property
    End Class

    Public Class ColumnsCollection
        Private ReadOnly mGrid As UltraGrid

        Friend Sub New(grid As UltraGrid)
            mGrid = grid
        End Sub

        ''' <summary>The column bound to the data column of this name.</summary>
        Default Public ReadOnly Property Item(key As String) As UltraGridColumn
            Get
                Dim column As DataGridViewColumn = mGrid.Columns(key)
                If column Is Nothing Then Throw New ArgumentException("No column with key " & key)
                Return New UltraGridColumn(column)
            End Get
        End Property
    End Class

    Public Class UltraGridBand
        ''' <summary>
        ''' This value is only stored, so the header height does not follow it in this stub, unlike
        ''' UltraGrid.
        ''' </summary>
        Public Property ColHeaderLines As Integer
        Public ReadOnly Property Columns As ColumnsCollection

        Friend Sub New(grid As UltraGrid)
            Columns = New ColumnsCollection(grid)
        End Sub
    End Class

    Public Class BandsCollection
        Private ReadOnly mBand As UltraGridBand

        Friend Sub New(grid As UltraGrid)
            mBand = New UltraGridBand(grid)
        End Sub

        ''' <summary>The grid shows one flat table, so there is only band 0.</summary>
        Default Public ReadOnly Property Item(index As Integer) As UltraGridBand
            Get
                ' Any index but 0 throws in this stub, whereas UltraGrid gives one band per level
                ' when it is bound to hierarchical data.
                If index <> 0 Then Throw New ArgumentOutOfRangeException(NameOf(index))
                Return mBand
            End Get
        End Property
    End Class

    Public Class UltraGridLayout
        Private ReadOnly mGrid As UltraGrid
        Private mAutoFitStyle As AutoFitStyle

        ''' <summary>
        ''' The caption, scroll regions, scroll settings and group-by box are only stored in this
        ''' stub and have no effect, whereas UltraGrid shows and uses them.
        ''' </summary>
        Public Property Appearance As Global.Infragistics.Win.Appearance
        Public Property BorderStyle As Global.Infragistics.Win.UIElementBorderStyle
        Public Property CaptionVisible As Global.Infragistics.Win.DefaultableBoolean
        Public Property MaxColScrollRegions As Integer
        Public Property MaxRowScrollRegions As Integer
        Public Property ScrollBounds As ScrollBounds
        Public Property ScrollStyle As ScrollStyle
        Public ReadOnly Property GroupByBox As New GroupByBox
        Public ReadOnly Property Override As UltraGridOverride
        Public ReadOnly Property Bands As BandsCollection

        Friend Sub New(grid As UltraGrid)
            mGrid = grid
            Override = New UltraGridOverride(grid)
            Bands = New BandsCollection(grid)
        End Sub

        ''' <summary>ExtendLastColumn: the last column fills the rest of the grid's width.</summary>
        Public Property AutoFitStyle As AutoFitStyle
            Get
                Return mAutoFitStyle
            End Get
            Set(value As AutoFitStyle)
                mAutoFitStyle = value
                ' Only the last visible column present at the moment of setting gets Fill. Columns
                ' added later, and a later None, are left as they are, unlike UltraGrid, where the
                ' style keeps applying to the layout as it changes.
                Dim last As DataGridViewColumn = mGrid.Columns.GetLastColumn(DataGridViewElementStates.Visible, DataGridViewElementStates.None)
                If last IsNot Nothing AndAlso value = AutoFitStyle.ExtendLastColumn Then last.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            End Set
        End Property
    End Class

    Public Class InitializeLayoutEventArgs
        Inherits EventArgs

        Public ReadOnly Property Layout As UltraGridLayout

        Public Sub New(layout As UltraGridLayout)
            Me.Layout = layout
        End Sub
    End Class

    Public Class AfterSelectChangeEventArgs
        Inherits EventArgs
    End Class

    Public Class SelectedObjects
        Private ReadOnly mGrid As UltraGrid

        Friend Sub New(grid As UltraGrid)
            mGrid = grid
        End Sub

        ''' <summary>The selected rows; Rows(i).Cells("column name").Value reads a value.</summary>
        Public ReadOnly Property Rows As DataGridViewSelectedRowCollection
            Get
                ' This gives DataGridViewRow objects in this stub, not UltraGrid rows, so only
                ' members they share in name, such as Cells(key).Value, behave alike.
                Return mGrid.SelectedRows
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A DataGridView bound through DataSource. InitializeLayout is raised each time the bound columns have been made;
    ''' AfterSelectChange follows the selection.
    ''' </summary>
    Public Class UltraGrid
        Inherits DataGridView

        Private mLayoutPending As Boolean

        Public Event InitializeLayout(sender As Object, e As InitializeLayoutEventArgs)
        Public Event AfterSelectChange(sender As Object, e As AfterSelectChangeEventArgs)

        Public ReadOnly Property DisplayLayout As UltraGridLayout
        Public ReadOnly Property Selected As SelectedObjects

        Public Sub New()
            DisplayLayout = New UltraGridLayout(Me)
            Selected = New SelectedObjects(Me)
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
        End Sub

        ' Columns are made again whenever the grid binds (a new DataSource, and under Mono its handle creation too).
        Protected Overrides Sub OnColumnAdded(e As DataGridViewColumnEventArgs)
            MyBase.OnColumnAdded(e)
            mLayoutPending = True
        End Sub

        Protected Overrides Sub OnDataSourceChanged(e As EventArgs)
            MyBase.OnDataSourceChanged(e)
            RaiseLayoutIfReady()
        End Sub

        Protected Overrides Sub OnDataBindingComplete(e As DataGridViewBindingCompleteEventArgs)
            MyBase.OnDataBindingComplete(e)
            RaiseLayoutIfReady()
        End Sub

        Private Sub RaiseLayoutIfReady()
            If Not mLayoutPending OrElse Columns.Count = 0 Then Return
            mLayoutPending = False
            RaiseEvent InitializeLayout(Me, New InitializeLayoutEventArgs(DisplayLayout))
        End Sub

        Protected Overrides Sub OnSelectionChanged(e As EventArgs)
            MyBase.OnSelectionChanged(e)
            RaiseEvent AfterSelectChange(Me, New AfterSelectChangeEventArgs)
        End Sub
    End Class

End Namespace
