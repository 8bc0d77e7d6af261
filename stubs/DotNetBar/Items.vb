' Stand-in for the DotNetBar control library: items. Each item owns a Windows Forms control that
' shows it; item containers place those controls in item order.
Imports System.Collections.ObjectModel

Namespace DevComponents.DotNetBar
    ''' <summary>
    ''' Items of a container or the sub items of an item. The owner is told of every change.
    ''' </summary>
    Public Class SubItemsCollection
        Inherits Collection(Of BaseItem)

        Private ReadOnly _Owner As Object
        Friend Event eRemoved(pItem As BaseItem)
        Friend Event eChanged()

        Friend Sub New(pOwner As Object)
            _Owner = pOwner
        End Sub

        Public Sub AddRange(pItems As BaseItem())
            For Each lItem In pItems
                Add(lItem)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As BaseItem)
            item.mOwner = _Owner
            MyBase.InsertItem(index, item)
            RaiseEvent eChanged()
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As BaseItem)
            item.mOwner = _Owner
            MyBase.SetItem(index, item)
            RaiseEvent eChanged()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Dim lItem = Me(index)
            MyBase.RemoveItem(index)
            RaiseEvent eChanged()
            RaiseEvent eRemoved(lItem)
        End Sub

        Protected Overrides Sub ClearItems()
            Dim lItems = Me.ToList()
            MyBase.ClearItems()
            RaiseEvent eChanged()
            For Each lItem In lItems
                RaiseEvent eRemoved(lItem)
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Places item controls in a host control in item order; controls of items no longer listed
    ''' leave the host, other controls stay.
    ''' </summary>
    Friend Interface IItemHost
        Sub relayout()
    End Interface

    Friend Class ItemLayout
        Private ReadOnly _Host As Control
        Private ReadOnly _Items As SubItemsCollection
        Private ReadOnly _Shown As New List(Of Control)

        Public Sub New(pHost As Control, pItems As SubItemsCollection)
            _Host = pHost
            _Items = pItems
            AddHandler pItems.eChanged, AddressOf layout
        End Sub

        Public Sub layout()
            Dim lNow As New List(Of Control)
            For Each lItem In _Items
                Dim lControl = lItem.mControl
                If lControl Is Nothing Then Continue For
                If lControl.Parent IsNot _Host Then _Host.Controls.Add(lControl)
                _Host.Controls.SetChildIndex(lControl, lNow.Count)
                lNow.Add(lControl)
            Next
            For Each lOld In _Shown
                If Not lNow.Contains(lOld) AndAlso lOld.Parent Is _Host Then _Host.Controls.Remove(lOld)
            Next
            _Shown.Clear()
            _Shown.AddRange(lNow)
        End Sub
    End Class

    ''' <summary>
    ''' Each item here shows itself through a Windows Forms control held in mControl, whereas
    ''' DotNetBar's items have no control of their own and are painted by the container that holds
    ''' them.
    ''' </summary>
    <ToolboxItem(False), DesignTimeVisible(False)>
    Public Class BaseItem
        Inherits Component

        Public Event Click As EventHandler
        Friend mOwner As Object
        Friend mControl As Control
        Private _SubItems As SubItemsCollection
        Private _Text As String
        Private _Visible As Boolean = True
        Private _Enabled As Boolean = True

        Public Sub New()
            _SubItems = New SubItemsCollection(Me)
        End Sub

        Public Property Name As String
        Public Property Tag As Object
        Public Property GlobalItem As Boolean
        Public Property Tooltip As String

        Public ReadOnly Property SubItems As SubItemsCollection
            Get
                Return _SubItems
            End Get
        End Property

        Public Overridable Property Text As String
            Get
                Return _Text
            End Get
            Set(value As String)
                _Text = value
                If mControl IsNot Nothing Then mControl.Text = value
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _Visible
            End Get
            Set(value As Boolean)
                _Visible = value
                If mControl IsNot Nothing Then mControl.Visible = value
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return _Enabled
            End Get
            Set(value As Boolean)
                _Enabled = value
                If mControl IsNot Nothing Then mControl.Enabled = value
            End Set
        End Property

        ''' <summary>
        ''' Sets the control that shows this item; its clicks are the item's clicks.
        ''' </summary>
        Protected Sub setControl(pControl As Control, pClickable As Boolean)
            mControl = pControl
            If pClickable Then AddHandler pControl.Click, Sub() performClick()
        End Sub

        ''' <summary>
        ''' In an item panel the clicked item becomes its selected item before Click is raised.
        ''' </summary>
        Public Sub performClick()
            Dim lPanel = TryCast(mOwner, ItemPanel)
            If lPanel IsNot Nothing Then lPanel.selectItem(Me)
            RaiseEvent Click(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing AndAlso mControl IsNot Nothing Then mControl.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>
    ''' A button with its text and image. With sub items, its arrow opens them as a menu.
    ''' </summary>
    Public Class ButtonItem
        Inherits BaseItem

        Private ReadOnly _Button As New Button With {.AutoSize = True, .TextImageRelation = TextImageRelation.ImageBeforeText}
        ''' <summary>
        ''' The arrow is always 18 pixels wide because SubItemsExpandWidth is only stored, while
        ''' DotNetBar sizes the expand part of a button from that property.
        ''' </summary>
        Private ReadOnly _Arrow As New Button With {.Text = "▾", .Width = 18, .Dock = DockStyle.Right, .Visible = False}

        Public Sub New()
            Dim lPanel As New FlowLayoutPanel With {.AutoSize = True, .WrapContents = False, .Margin = New Padding(1)}
            lPanel.Controls.Add(_Button)
            lPanel.Controls.Add(_Arrow)
            _Button.Margin = New Padding(0)
            _Arrow.Margin = New Padding(0)
            setControl(lPanel, False)
            AddHandler _Button.Click, Sub() performClick()
            AddHandler _Arrow.Click, AddressOf showMenu
            AddHandler SubItems.eChanged, Sub() _Arrow.Visible = SubItems.Count > 0
            AddHandler lPanel.EnabledChanged, Sub() _Button.Enabled = lPanel.Enabled
        End Sub

        Public Sub New(pName As String, pText As String)
            Me.New()
            Name = pName
            Text = pText
        End Sub

        Public Overrides Property Text As String
            Get
                Return _Button.Text
            End Get
            Set(value As String)
                _Button.Text = value
            End Set
        End Property

        Public Property Image As Image
            Get
                Return _Button.Image
            End Get
            Set(value As Image)
                _Button.Image = value
            End Set
        End Property

        Public Property ButtonStyle As eButtonStyle
        Public Property SubItemsExpandWidth As Integer
        Public Property ColorTable As eButtonColor

        ''' <summary>
        ''' Sub items open as a ContextMenuStrip built anew on each arrow click, with their text,
        ''' image, Enabled and Visible copied at that moment; a sub item's own sub items get no
        ''' submenu here, unlike DotNetBar, where they open as nested menus.
        ''' </summary>
        Private Sub showMenu(sender As Object, e As EventArgs)
            Dim lMenu As New ContextMenuStrip()
            For Each lItem In SubItems
                Dim lSubItem = lItem
                Dim lMenuItem As New ToolStripMenuItem(lSubItem.Text, TryCast(lSubItem, ButtonItem)?.Image, Sub() lSubItem.performClick())
                lMenuItem.Enabled = lSubItem.Enabled
                lMenuItem.Visible = lSubItem.Visible
                lMenu.Items.Add(lMenuItem)
            Next
            lMenu.Show(_Button, New Point(0, _Button.Height))
        End Sub
    End Class

    Public Class LabelItem
        Inherits BaseItem

        Private ReadOnly _Label As New Label With {.TextAlign = ContentAlignment.MiddleLeft, .Height = 22, .Margin = New Padding(3)}

        Public Sub New()
            setControl(_Label, True)
            AddHandler _Label.TextChanged, AddressOf fitText
            AddHandler _Label.FontChanged, AddressOf fitText
        End Sub

        ''' <summary>
        ''' The label is as wide as its text and one line high.
        ''' </summary>
        Private Sub fitText(sender As Object, e As EventArgs)
            _Label.Width = TextRenderer.MeasureText(_Label.Text, _Label.Font).Width + 8
        End Sub

        Public Property BackColor As Color
            Get
                Return _Label.BackColor
            End Get
            Set(value As Color)
                _Label.BackColor = value
            End Set
        End Property

        ''' <summary>
        ''' The getter maps any border other than None back to Etched, so a label set to SingleLine
        ''' reads back as Etched and shows a 3D border, while DotNetBar's LabelItem returns the
        ''' border it was given.
        ''' </summary>
        Public Property BorderType As eBorderType
            Get
                Return If(_Label.BorderStyle = BorderStyle.None, eBorderType.None, eBorderType.Etched)
            End Get
            Set(value As eBorderType)
                _Label.BorderStyle = If(value = eBorderType.None, BorderStyle.None, BorderStyle.Fixed3D)
            End Set
        End Property

        ''' <summary>
        ''' A stretched label keeps at least a wide minimum, so a status text has room.
        ''' </summary>
        Public Property Stretch As Boolean
            Get
                Return _Label.MinimumSize.Width > 0
            End Get
            Set(value As Boolean)
                ' DotNetBar's stretched LabelItem takes up the bar's free width; here it only gets
                ' a 300-pixel minimum width, and Stretch reads back True for any label whose
                ' minimum width is above zero.
                _Label.MinimumSize = If(value, New Size(300, 0), Size.Empty)
            End Set
        End Property
    End Class

    ''' <summary>
    ''' An editable box.
    ''' </summary>
    Public Class TextBoxItem
        Inherits BaseItem

        Public Event TextChanged As EventHandler
        Public Event KeyUp As KeyEventHandler
        Public Event LostFocus As EventHandler
        Private ReadOnly _Box As New TextBox With {.Margin = New Padding(3, 5, 3, 3)}

        Public Sub New()
            setControl(_Box, False)
            AddHandler _Box.TextChanged, Sub(s, e) RaiseEvent TextChanged(Me, e)
            AddHandler _Box.KeyUp, Sub(s, e) RaiseEvent KeyUp(Me, e)
            AddHandler _Box.LostFocus, Sub(s, e) RaiseEvent LostFocus(Me, e)
        End Sub

        Public Overrides Property Text As String
            Get
                Return _Box.Text
            End Get
            Set(value As String)
                _Box.Text = value
            End Set
        End Property

        Public Property TextBoxWidth As Integer
            Get
                Return _Box.Width
            End Get
            Set(value As Integer)
                _Box.Width = value
            End Set
        End Property

        Public Property SelectionStart As Integer
            Get
                Return _Box.SelectionStart
            End Get
            Set(value As Integer)
                _Box.SelectionStart = value
            End Set
        End Property

        ''' <summary>
        ''' ItemAlignment, Stretch and WatermarkColor are only stored, so the box shows no watermark
        ''' and keeps its set width, unlike DotNetBar's TextBoxItem, which uses them when drawing
        ''' and sizing the box.
        ''' </summary>
        Public Property ItemAlignment As eItemAlignment
        Public Property Stretch As Boolean
        Public Property WatermarkColor As Color
    End Class

    Public Class CheckBoxItem
        Inherits BaseItem

        Public Event CheckedChanged As EventHandler
        Private ReadOnly _Check As New CheckBox With {.AutoSize = True}

        Public Sub New()
            setControl(_Check, True)
            AddHandler _Check.CheckedChanged, Sub(s, e) RaiseEvent CheckedChanged(Me, e)
        End Sub

        Public Sub New(pName As String, pText As String)
            Me.New()
            Name = pName
            Text = pText
        End Sub

        Public Overrides Property Text As String
            Get
                Return _Check.Text
            End Get
            Set(value As String)
                _Check.Text = value
            End Set
        End Property

        Public Property Checked As Boolean
            Get
                Return _Check.Checked
            End Get
            Set(value As Boolean)
                _Check.Checked = value
            End Set
        End Property

        Public Property CheckState As CheckState
            Get
                Return _Check.CheckState
            End Get
            Set(value As CheckState)
                _Check.CheckState = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A drop-down list.
    ''' </summary>
    Public Class ComboBoxItem
        Inherits BaseItem

        Public Event SelectedIndexChanged As EventHandler
        Private ReadOnly _Combo As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Margin = New Padding(3, 5, 3, 3)}

        Public Sub New()
            setControl(_Combo, False)
            AddHandler _Combo.SelectedIndexChanged, Sub(s, e) RaiseEvent SelectedIndexChanged(Me, e)
        End Sub

        Public ReadOnly Property Items As ComboBox.ObjectCollection
            Get
                Return _Combo.Items
            End Get
        End Property

        Public Property SelectedIndex As Integer
            Get
                Return _Combo.SelectedIndex
            End Get
            Set(value As Integer)
                _Combo.SelectedIndex = value
            End Set
        End Property

        Public Property SelectedItem As Object
            Get
                Return _Combo.SelectedItem
            End Get
            Set(value As Object)
                _Combo.SelectedItem = value
            End Set
        End Property

        Public Property DropDownHeight As Integer
            Get
                Return _Combo.DropDownHeight
            End Get
            Set(value As Integer)
                _Combo.DropDownHeight = value
            End Set
        End Property

        Public Property ItemHeight As Integer
            Get
                Return _Combo.ItemHeight
            End Get
            Set(value As Integer)
                _Combo.ItemHeight = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' An on/off switch.
    ''' </summary>
    Public Class SwitchButtonItem
        Inherits BaseItem

        Public Event ValueChanged As EventHandler
        Private ReadOnly _Switch As New CheckBox With {.Appearance = Appearance.Button, .Text = "OFF", .Width = 48, .TextAlign = ContentAlignment.MiddleCenter, .Margin = New Padding(3, 8, 3, 3)}

        Public Sub New()
            setControl(_Switch, False)
            AddHandler _Switch.CheckedChanged, Sub(s, e)
                                                   _Switch.Text = If(_Switch.Checked, "ON", "OFF")
                                                   RaiseEvent ValueChanged(Me, e)
                                               End Sub
        End Sub

        Public Property Value As Boolean
            Get
                Return _Switch.Checked
            End Get
            Set(value As Boolean)
                _Switch.Checked = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A progress bar with its text beside it.
    ''' </summary>
    Public Class ProgressBarItem
        Inherits BaseItem

        ''' <summary>
        ''' The bar's range is fixed at 0 to 100 and Value clamps into it, so 150 shows as 100 and
        ''' -5 as 0; DotNetBar's ProgressBarItem has its own Minimum and Maximum properties instead.
        ''' </summary>
        Private ReadOnly _Bar As New ProgressBar With {.Minimum = 0, .Maximum = 100, .Margin = New Padding(3, 8, 3, 3)}
        Private ReadOnly _Label As New Label With {.AutoSize = True, .Padding = New Padding(2, 8, 2, 0)}

        Public Sub New()
            Dim lPanel As New FlowLayoutPanel With {.AutoSize = True, .WrapContents = False}
            lPanel.Controls.Add(_Bar)
            lPanel.Controls.Add(_Label)
            setControl(lPanel, False)
        End Sub

        Public Overrides Property Text As String
            Get
                Return _Label.Text
            End Get
            Set(value As String)
                _Label.Text = value
            End Set
        End Property

        Public Property Value As Integer
            Get
                Return _Bar.Value
            End Get
            Set(value As Integer)
                _Bar.Value = Math.Max(_Bar.Minimum, Math.Min(_Bar.Maximum, value))
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return _Bar.Width
            End Get
            Set(value As Integer)
                _Bar.Width = value
            End Set
        End Property

        Public Property TextVisible As Boolean
            Get
                Return _Label.Visible
            End Get
            Set(value As Boolean)
                _Label.Visible = value
            End Set
        End Property

        Public ReadOnly Property BackStyle As New ElementStyle
        Public Property ChunkGradientAngle As Single
        Public Property MenuVisibility As eMenuVisibility
        Public Property RecentlyUsed As Boolean
        Public Property Stretch As Boolean
    End Class

    ''' <summary>
    ''' A running-activity indicator.
    ''' </summary>
    Public Class CircularProgressItem
        Inherits BaseItem

        ''' <summary>
        ''' A marquee bar stands in for DotNetBar's spinning circle; IsRunning starts the animation
        ''' at speed 30, stops it at 0, and reads True for any speed above 0.
        ''' </summary>
        Private ReadOnly _Bar As New ProgressBar With {.Style = ProgressBarStyle.Marquee, .MarqueeAnimationSpeed = 0, .Width = 60, .Height = 16, .Margin = New Padding(3, 6, 3, 3)}

        Public Sub New()
            setControl(_Bar, False)
        End Sub

        Public Property IsRunning As Boolean
            Get
                Return _Bar.MarqueeAnimationSpeed > 0
            End Get
            Set(value As Boolean)
                _Bar.MarqueeAnimationSpeed = If(value, 30, 0)
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Hosts a control among the items.
    ''' </summary>
    Public Class ControlContainerItem
        Inherits BaseItem

        Public Property Control As Control
            Get
                Return mControl
            End Get
            Set(value As Control)
                mControl = value
                Dim lHost = TryCast(mOwner, IItemHost)
                If lHost IsNot Nothing Then lHost.relayout()
            End Set
        End Property

        Public Property AllowItemResize As Boolean
        Public Property MenuVisibility As eMenuVisibility
    End Class

    ''' <summary>
    ''' Groups its sub items in a row.
    ''' </summary>
    Public Class ItemContainer
        Inherits BaseItem
        Implements IItemHost

        Private ReadOnly _Layout As ItemLayout

        Private Sub relayout() Implements IItemHost.relayout
            _Layout.layout()
        End Sub

        Public Sub New()
            Dim lPanel As New FlowLayoutPanel With {.AutoSize = True, .WrapContents = False}
            setControl(lPanel, False)
            _Layout = New ItemLayout(lPanel, SubItems)
        End Sub

        Public ReadOnly Property BackgroundStyle As New ElementStyle
        Public ReadOnly Property TitleStyle As New ElementStyle
        Public Property VerticalItemAlignment As eVerticalItemsAlignment
    End Class

    Public Class ItemRemovedEventArgs
        Inherits EventArgs

        Public ReadOnly Property Item As BaseItem

        Public Sub New(pItem As BaseItem)
            Item = pItem
        End Sub
    End Class
End Namespace

Namespace DevComponents.DotNetBar.Metro
    Public Class MetroTileItem
        Inherits BaseItem

        Public Sub New()
            ' The tile is a plain 80 by 80 button; TileColor and TileStyle are only stored,
            ' whereas DotNetBar's MetroTileItem paints the tile from them.
            setControl(New Button With {.Size = New Size(80, 80)}, True)
        End Sub

        Public Property TileColor As eMetroTileColor
        Public ReadOnly Property TileStyle As New ElementStyle
    End Class
End Namespace
