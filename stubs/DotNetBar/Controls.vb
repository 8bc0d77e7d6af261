' Stand-in for the DotNetBar control library: forms, buttons, panels and the item containers, all
' plain Windows Forms controls.
Namespace DevComponents.DotNetBar
    ''' <summary>
    ''' Office2007ColorTable and EnableGlass are only stored and nothing reads them, so the window
    ''' keeps the standard Windows frame, whereas DotNetBar's Office2007Form paints its own styled
    ''' frame.
    ''' </summary>
    Public Class Office2007Form
        Inherits Form

        Public Property Office2007ColorTable As Rendering.eOffice2007ColorScheme
        Public Property EnableGlass As Boolean
    End Class

    Public Class ButtonX
        Inherits Button

        Public Property ColorTable As eButtonColor
        Public Property Style As eDotNetBarStyle
    End Class

    Public Class PanelEx
        Inherits Panel

        Public Property CanvasColor As Color
        Public Property ColorSchemeStyle As eDotNetBarStyle
        Public ReadOnly Property Style As New ItemStyle
    End Class

    Public Class DockSite
        Inherits Panel
    End Class

    ''' <summary>
    ''' Keeps the docking settings; the forms lay themselves out.
    ''' </summary>
    Public Class DotNetBarManager
        Inherits Component

        Public Sub New(pContainer As IContainer)
            pContainer.Add(Me)
        End Sub

        ''' <summary>
        ''' Shortcuts put in this list are only kept here and no key press is handled for them,
        ''' unlike DotNetBar's manager, which dispatches them to its items.
        ''' </summary>
        Public ReadOnly Property AutoDispatchShortcuts As New List(Of eShortcut)
        Public Property ParentForm As Form
        Public Property Style As eDotNetBarStyle
        Public Property EnableFullSizeDock As Boolean
        Public Property TopDockSite As DockSite
        Public Property BottomDockSite As DockSite
        Public Property LeftDockSite As DockSite
        Public Property RightDockSite As DockSite
        Public Property ToolbarTopDockSite As DockSite
        Public Property ToolbarBottomDockSite As DockSite
        Public Property ToolbarLeftDockSite As DockSite
        Public Property ToolbarRightDockSite As DockSite
    End Class

    ''' <summary>
    ''' Shows its items' controls in item order, beside any control added to it directly.
    ''' </summary>
    Public Class ItemHostPanel
        Inherits FlowLayoutPanel
        Implements IItemHost

        Private ReadOnly _Items As SubItemsCollection
        Private ReadOnly _Layout As ItemLayout

        Public Sub New()
            _Items = New SubItemsCollection(Me)
            _Layout = New ItemLayout(Me, _Items)
        End Sub

        Public ReadOnly Property Items As SubItemsCollection
            Get
                Return _Items
            End Get
        End Property

        Public Property Style As eDotNetBarStyle
        Public ReadOnly Property BackgroundStyle As New ElementStyle
        Public Property ContainerControlProcessDialogKey As Boolean

        Private Sub relayout() Implements IItemHost.relayout
            _Layout.layout()
        End Sub
    End Class

    Public Class RibbonBar
        Inherits ItemHostPanel

        Public Sub New()
            WrapContents = False
        End Sub

        Public Property AutoOverflowEnabled As Boolean
        Public ReadOnly Property BackgroundMouseOverStyle As New ElementStyle
        Public ReadOnly Property TitleStyle As New ElementStyle
        Public ReadOnly Property TitleStyleMouseOver As New ElementStyle
        ''' <summary>
        ''' TitleVisible and the title styles are only stored, so no title strip is drawn here,
        ''' unlike DotNetBar's RibbonBar, which shows its title when TitleVisible is True.
        ''' </summary>
        Public Property TitleVisible As Boolean
    End Class

    Public Class Bar
        Inherits ItemHostPanel
        Implements ISupportInitialize

        Public Sub New()
            WrapContents = False
        End Sub

        Public Property AntiAlias As Boolean
        Public Property BarType As eBarType
        Public Property Stretch As Boolean

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>
    ''' A panel of items that can be selected: a click makes an item the selected item, raises
    ''' SelectedIndexChanged when that changes and then the item's Click.
    ''' </summary>
    Public Class ItemPanel
        Inherits ItemHostPanel

        Public Event SelectedIndexChanged As EventHandler
        Public Event ItemRemoved As EventHandler(Of ItemRemovedEventArgs)
        Private _SelectedItem As BaseItem

        Public Sub New()
            WrapContents = False
            AddHandler Items.eRemoved, AddressOf onItemRemoved
        End Sub

        Public ReadOnly Property SelectedItem As BaseItem
            Get
                Return _SelectedItem
            End Get
        End Property

        Public Property LayoutOrientation As eOrientation
            Get
                Return If(FlowDirection = FlowDirection.TopDown, eOrientation.Vertical, eOrientation.Horizontal)
            End Get
            Set(value As eOrientation)
                FlowDirection = If(value = eOrientation.Vertical, FlowDirection.TopDown, FlowDirection.LeftToRight)
            End Set
        End Property

        Public Property MultiLine As Boolean
            Get
                Return WrapContents
            End Get
            Set(value As Boolean)
                WrapContents = value
            End Set
        End Property

        Public Property ResizeItemsToFit As Boolean
        Public Property HorizontalItemAlignment As eHorizontalItemsAlignment

        ''' <summary>
        ''' Adds a selectable item with the text and returns it.
        ''' </summary>
        Public Function AddItem(pText As String) As ButtonItem
            Dim lItem As New ButtonItem With {.Text = pText}
            Items.Add(lItem)
            Return lItem
        End Function

        Friend Sub selectItem(pItem As BaseItem)
            If pItem Is _SelectedItem Then Return
            If _SelectedItem?.mControl IsNot Nothing Then _SelectedItem.mControl.BackColor = Color.Empty
            _SelectedItem = pItem
            pItem.mControl.BackColor = SystemColors.Highlight
            RaiseEvent SelectedIndexChanged(Me, EventArgs.Empty)
        End Sub

        Private Sub onItemRemoved(pItem As BaseItem)
            If pItem Is _SelectedItem Then
                _SelectedItem = Nothing
                RaiseEvent SelectedIndexChanged(Me, EventArgs.Empty)
            End If
            RaiseEvent ItemRemoved(Me, New ItemRemovedEventArgs(pItem))
        End Sub
    End Class
End Namespace

Namespace DevComponents.DotNetBar.Controls
    Public Class CheckBoxX
        Inherits CheckBox

        Public Property Style As eDotNetBarStyle
        Public ReadOnly Property BackgroundStyle As New ElementStyle
    End Class

    Public Class GroupPanel
        Inherits GroupBox

        Public Property CanvasColor As Color
        Public Property ColorSchemeStyle As eDotNetBarStyle
        Public Property DrawTitleBox As Boolean
        Public ReadOnly Property Style As New ElementStyle
        Public ReadOnly Property StyleMouseDown As New ElementStyle
        Public ReadOnly Property StyleMouseOver As New ElementStyle
    End Class
End Namespace

Namespace DevComponents.Editors
    Public Class ComboItem
        Inherits Component

        Public Property Text As String

        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    Public Class InputButtonSettings
        Public Property Shortcut As DotNetBar.eShortcut
    End Class

    ''' <summary>
    ''' A whole-number box over the full Integer range.
    ''' </summary>
    Public Class IntegerInput
        Inherits NumericUpDown

        Public Sub New()
            Minimum = Integer.MinValue
            Maximum = Integer.MaxValue
        End Sub

        Public Shadows Property Value As Integer
            Get
                Return Decimal.ToInt32(MyBase.Value)
            End Get
            Set(value As Integer)
                MyBase.Value = value
            End Set
        End Property

        ''' <summary>
        ''' ShowUpDown is only stored: the NumericUpDown base always shows its spin buttons, while
        ''' DotNetBar's IntegerInput shows them only when ShowUpDown is True.
        ''' </summary>
        Public Property ShowUpDown As Boolean
        Public ReadOnly Property BackgroundStyle As New DotNetBar.ElementStyle
        Public ReadOnly Property ButtonFreeText As New InputButtonSettings
    End Class
End Namespace
