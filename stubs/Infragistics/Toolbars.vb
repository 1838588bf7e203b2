' Stand-in for the Infragistics Win controls: UltraToolbarsManager and its tools (Infragistics.Win.UltraWinToolbars), built as a ToolStrip and ContextMenuStrips.
Namespace Infragistics.Win.UltraWinToolbars

    Public Enum DockedPosition
        Left
        Right
        Top
        Bottom
    End Enum

    Public Enum ToolbarStyle
        [Default]
        Office2003
    End Enum

    Public Enum GrabHandleStyle
        [Default]
        None
        Hidden
    End Enum

    Public Enum ToolDisplayStyle
        [Default]
        ImageAndText
        TextOnlyAlways
    End Enum

    Public Enum ToolTipDisplayStyle
        [Default]
        ToolsOnly
    End Enum

    Public Class AppearancesSmall
        Public Property Appearance As Global.Infragistics.Win.Appearance
        Public Property AppearanceOnMenu As Global.Infragistics.Win.Appearance
    End Class

    ''' <summary>Properties shared by every instance of a tool key: changing Caption or Enabled updates all its items.</summary>
    Public Class SharedProps
        Private ReadOnly mItems As New List(Of ToolStripItem)
        Private mCaption As String = ""
        Private mEnabled As Boolean = True

        Public ReadOnly Property AppearancesSmall As New AppearancesSmall
        Public Property Spring As Boolean

        Public Property Caption As String
            Get
                Return mCaption
            End Get
            Set(value As String)
                mCaption = value
                For Each item As ToolStripItem In mItems
                    item.Text = value
                Next
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return mEnabled
            End Get
            Set(value As Boolean)
                mEnabled = value
                For Each item As ToolStripItem In mItems
                    item.Enabled = value
                Next
            End Set
        End Property

        ''' <summary>Shows these properties on an item of a toolbar or a menu.</summary>
        Friend Sub Attach(item As ToolStripItem, onMenu As Boolean)
            mItems.Add(item)
            item.Text = mCaption
            item.Enabled = mEnabled
            Dim look As Global.Infragistics.Win.Appearance = AppearancesSmall.Appearance
            If look IsNot Nothing AndAlso TypeOf look.Image Is Image Then item.Image = DirectCast(look.Image, Image)
            Dim menuLook As Global.Infragistics.Win.Appearance = AppearancesSmall.AppearanceOnMenu
            If onMenu AndAlso menuLook IsNot Nothing Then
                If menuLook.BackColor <> Color.Empty Then item.BackColor = menuLook.BackColor
                If menuLook.ForeColor <> Color.Empty Then item.ForeColor = menuLook.ForeColor
            End If
        End Sub
    End Class

    Public Class InstanceProps
        Public Property IsFirstInGroup As Boolean
    End Class

    ''' <summary>A tool. The manager's Tools hold one per key; toolbars and menus hold instances that share its SharedProps.</summary>
    Public MustInherit Class ToolBase
        Public ReadOnly Property Key As String
        Public Property SharedProps As New SharedProps
        Public ReadOnly Property InstanceProps As New InstanceProps

        Protected Sub New(key As String)
            Me.Key = key
        End Sub

        Public ReadOnly Property SharedPropsInternal As SharedProps
            Get
                Return SharedProps
            End Get
        End Property
    End Class

    Public Class ButtonTool
        Inherits ToolBase

        Public Sub New(key As String)
            MyBase.New(key)
        End Sub
    End Class

    Public Class LabelTool
        Inherits ToolBase

        Public Sub New(key As String)
            MyBase.New(key)
        End Sub
    End Class

    ''' <summary>Puts the form's control named ControlName on the toolbar.</summary>
    Public Class ControlContainerTool
        Inherits ToolBase

        Public Property ControlName As String

        Public Sub New(key As String)
            MyBase.New(key)
        End Sub
    End Class

    ''' <summary>A menu; it becomes a ContextMenuStrip that SetContextMenuUltra gives to controls and to a NotifyIcon.</summary>
    Public Class PopupMenuTool
        Inherits ToolBase

        Public ReadOnly Property Tools As New ToolsCollection

        Public Sub New(key As String)
            MyBase.New(key)
        End Sub
    End Class

    Public Class ToolsCollection
        Friend ReadOnly List As New List(Of ToolBase)

        Public Sub AddRange(tools As ToolBase())
            List.AddRange(tools)
        End Sub

        Default Public ReadOnly Property Item(key As String) As ToolBase
            Get
                Return List.Find(Function(t) t.Key = key)
            End Get
        End Property
    End Class

    Public Class UltraToolbar
        Public ReadOnly Property Key As String
        Public ReadOnly Property NonInheritedTools As New ToolsCollection
        Public Property DockedColumn As Integer
        Public Property DockedRow As Integer
        Public Property FloatingLocation As Point
        Public Property FloatingSize As Size
        Public Property Text As String

        Public Sub New(key As String)
            Me.Key = key
        End Sub
    End Class

    Public Class UltraToolbarsCollection
        Friend ReadOnly List As New List(Of UltraToolbar)

        Public Sub AddRange(toolbars As UltraToolbar())
            List.AddRange(toolbars)
        End Sub
    End Class

    Public Class ToolbarSettings
        ''' <summary>
        ''' Only ToolDisplayStyle's TextOnlyAlways has an effect in this stub. Toolbars cannot be
        ''' docked elsewhere, floated, hidden or customized, unlike with UltraToolbarsManager.
        ''' </summary>
        Public Property AllowCustomize As Global.Infragistics.Win.DefaultableBoolean
        Public Property AllowDockBottom As Global.Infragistics.Win.DefaultableBoolean
        Public Property AllowDockLeft As Global.Infragistics.Win.DefaultableBoolean
        Public Property AllowDockRight As Global.Infragistics.Win.DefaultableBoolean
        Public Property AllowDockTop As Global.Infragistics.Win.DefaultableBoolean
        Public Property AllowFloating As Global.Infragistics.Win.DefaultableBoolean
        Public Property AllowHiding As Global.Infragistics.Win.DefaultableBoolean
        Public Property FillEntireRow As Global.Infragistics.Win.DefaultableBoolean
        Public Property GrabHandleStyle As GrabHandleStyle
        Public Property ToolDisplayStyle As ToolDisplayStyle
    End Class

    Public Class ToolClickEventArgs
        Inherits EventArgs

        Public ReadOnly Property Tool As ToolBase

        Public Sub New(tool As ToolBase)
            Me.Tool = tool
        End Sub
    End Class

    ''' <summary>The panel at one edge of DockWithinContainer; the top one holds the toolbars.</summary>
    Public Class UltraToolbarsDockArea
        Inherits Panel

        Private mPosition As DockedPosition
        Private mManager As UltraToolbarsManager

        Public Property DockedPosition As DockedPosition
            Get
                Return mPosition
            End Get
            Set(value As DockedPosition)
                mPosition = value
                Select Case value
                    Case DockedPosition.Left : Dock = DockStyle.Left
                    Case DockedPosition.Right : Dock = DockStyle.Right
                    Case DockedPosition.Top : Dock = DockStyle.Top
                    Case DockedPosition.Bottom : Dock = DockStyle.Bottom
                End Select
            End Set
        End Property

        Public Property ToolbarsManager As UltraToolbarsManager
            Get
                Return mManager
            End Get
            Set(value As UltraToolbarsManager)
                mManager = value
                If value IsNot Nothing Then value.DockAreas.Add(Me)
            End Set
        End Property
    End Class

    ''' <summary>
    ''' At EndInit it builds a ToolStrip for each toolbar in the top dock area and a ContextMenuStrip for each
    ''' PopupMenuTool, and gives those menus to the controls and NotifyIcons named by SetContextMenuUltra.
    ''' A click on any tool raises ToolClick with that tool.
    ''' </summary>
    Public Class UltraToolbarsManager
        Inherits Component
        Implements ISupportInitialize

        Friend ReadOnly DockAreas As New List(Of UltraToolbarsDockArea)
        Private ReadOnly mMenus As New Dictionary(Of String, ContextMenuStrip)
        Private ReadOnly mMenuTargets As New List(Of KeyValuePair(Of Object, String))
        Private mBuilt As Boolean

        Public Event ToolClick(sender As Object, e As ToolClickEventArgs)

        Public ReadOnly Property Tools As New ToolsCollection
        Public ReadOnly Property Toolbars As New UltraToolbarsCollection
        Public ReadOnly Property ToolbarSettings As New ToolbarSettings
        ''' <summary>
        ''' These are only stored: this stub shows no tooltips or quick-customize button and draws
        ''' in the ToolStrip's own style, unlike UltraToolbarsManager.
        ''' </summary>
        Public Property DesignerFlags As Integer
        Public Property DockWithinContainer As Control
        Public Property DockWithinContainerBaseType As Type
        Public Property ShowFullMenusDelay As Integer
        Public Property ShowQuickCustomizeButton As Boolean
        Public Property ShowToolTips As Boolean = True
        Public Property Style As ToolbarStyle
        Public Property ToolTipDisplayStyle As ToolTipDisplayStyle

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        ''' <summary>Gives the menu of the PopupMenuTool with this key to a control or a NotifyIcon.</summary>
        Public Sub SetContextMenuUltra(target As Object, key As String)
            mMenuTargets.Add(New KeyValuePair(Of Object, String)(target, key))
            If mBuilt Then ApplyContextMenu(target, key)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ' Everything is built once, from the tools and toolbars present at this point. Tools
            ' added to a toolbar or menu later never appear in this stub, whereas
            ' UltraToolbarsManager shows tools added at run time.
            If mBuilt Then Return
            mBuilt = True

            Dim top As UltraToolbarsDockArea = DockAreas.Find(Function(a) a.DockedPosition = DockedPosition.Top)
            If top IsNot Nothing Then
                ' Every toolbar goes to the top dock area, and DockedColumn, DockedRow,
                ' FloatingLocation and FloatingSize are not used, unlike UltraToolbarsManager,
                ' which places toolbars by them.
                For Each bar As UltraToolbar In Toolbars.List
                    Dim strip As New ToolStrip With {.GripStyle = ToolStripGripStyle.Hidden, .Dock = DockStyle.Top}
                    FillItems(strip.Items, bar.NonInheritedTools, False)
                    top.Controls.Add(strip)
                    top.Height = strip.PreferredSize.Height
                Next
            End If

            For Each tool As ToolBase In Tools.List
                Dim popup As PopupMenuTool = TryCast(tool, PopupMenuTool)
                If popup Is Nothing Then Continue For
                Dim menu As New ContextMenuStrip
                FillItems(menu.Items, popup.Tools, True)
                mMenus(popup.Key) = menu
            Next

            For Each target As KeyValuePair(Of Object, String) In mMenuTargets
                ApplyContextMenu(target.Key, target.Value)
            Next
        End Sub

        Private Sub ApplyContextMenu(target As Object, key As String)
            Dim menu As ContextMenuStrip = Nothing
            If Not mMenus.TryGetValue(key, menu) Then Return
            If TypeOf target Is NotifyIcon Then
                DirectCast(target, NotifyIcon).ContextMenuStrip = menu
            ElseIf TypeOf target Is Control Then
                DirectCast(target, Control).ContextMenuStrip = menu
            End If
        End Sub

        ' Items after a Spring label are right-aligned, so they are added last to first.
        Private Sub FillItems(items As ToolStripItemCollection, tools As ToolsCollection, onMenu As Boolean)
            Dim afterSpring As Boolean = False
            Dim leftSide As New List(Of ToolStripItem)
            Dim rightSide As New List(Of ToolStripItem)
            For Each tool As ToolBase In tools.List
                Dim root As ToolBase = Me.Tools(tool.Key)
                If root IsNot Nothing Then tool.SharedProps = root.SharedProps
                ' A Spring label is not shown at all and only pushes the tools after it to the
                ' right. In UltraToolbarsManager a sprung tool is shown and stretches to fill the
                ' toolbar's free width.
                If Not onMenu AndAlso TypeOf tool Is LabelTool AndAlso tool.SharedProps.Spring Then
                    afterSpring = True
                    Continue For
                End If
                Dim item As ToolStripItem = MakeItem(tool, onMenu)
                If item Is Nothing Then Continue For
                Dim target As List(Of ToolStripItem) = If(afterSpring, rightSide, leftSide)
                If tool.InstanceProps.IsFirstInGroup AndAlso target.Count > 0 Then target.Add(New ToolStripSeparator)
                target.Add(item)
            Next
            items.AddRange(leftSide.ToArray())
            rightSide.Reverse()
            For Each item As ToolStripItem In rightSide
                item.Alignment = ToolStripItemAlignment.Right
                items.Add(item)
            Next
        End Sub

        Private Function MakeItem(tool As ToolBase, onMenu As Boolean) As ToolStripItem
            Dim container As ControlContainerTool = TryCast(tool, ControlContainerTool)
            If container IsNot Nothing Then
                Dim hosted As Control = FindControl(container.ControlName)
                If hosted Is Nothing Then Return Nothing
                Dim size As Size = hosted.Size
                Return New ToolStripControlHost(hosted) With {.AutoSize = False, .Size = size}
            End If

            Dim item As ToolStripItem
            ' Any other tool, a PopupMenuTool included, becomes a plain button on a toolbar, and a
            ' nested PopupMenuTool becomes a menu item with no submenu. UltraToolbarsManager shows
            ' a popup menu tool as a dropdown or a submenu.
            If onMenu Then
                item = New ToolStripMenuItem
            ElseIf TypeOf tool Is LabelTool Then
                item = New ToolStripLabel
            Else
                item = New ToolStripButton
            End If
            tool.SharedProps.Attach(item, onMenu)
            If Not onMenu AndAlso ToolbarSettings.ToolDisplayStyle = ToolDisplayStyle.TextOnlyAlways Then item.DisplayStyle = ToolStripItemDisplayStyle.Text
            AddHandler item.Click, Sub(s, e) OnToolClick(tool)
            Return item
        End Function

        Private Sub OnToolClick(tool As ToolBase)
            RaiseEvent ToolClick(Me, New ToolClickEventArgs(tool))
        End Sub

        ' The control is looked up on the whole form, as it may sit outside DockWithinContainer.
        Private Function FindControl(name As String) As Control
            If DockWithinContainer Is Nothing OrElse String.IsNullOrEmpty(name) Then Return Nothing
            Dim root As Control = DockWithinContainer
            While root.Parent IsNot Nothing
                root = root.Parent
            End While
            Dim found As Control() = root.Controls.Find(name, True)
            Return If(found.Length > 0, found(0), Nothing)
        End Function
    End Class

End Namespace
