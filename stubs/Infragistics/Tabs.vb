' Stand-in for Infragistics.Win.UltraWinTabControl, Win.UltraWinListView, Win.UltraWinProgressBar,
' Win.UltraWinToolTip, Win.UltraWinScrollBar and Win.FormattedLinkLabel.
Imports System.ComponentModel
Imports Infragistics.Win

Namespace Win.UltraWinTabControl

    Public Class UltraTabPageControl
        Inherits TabPage
    End Class

    Public Class UltraTabSharedControlsPage
        Inherits Panel
    End Class

    ''' <summary>One tab, shown by its page; a hidden tab's page is taken out of the tab control.</summary>
    Public Class UltraTab
        Private ReadOnly _Owner As UltraTabControl
        Private _Visible As Boolean = True

        Friend Sub New(owner As UltraTabControl, key As String, page As UltraTabPageControl)
            _Owner = owner
            Me.Key = key
            TabPage = page
        End Sub

        Public ReadOnly Property Key As String
        Public ReadOnly Property TabPage As UltraTabPageControl

        Public Property Text As String
            Get
                Return TabPage.Text
            End Get
            Set(value As String)
                TabPage.Text = value
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _Visible
            End Get
            Set(value As Boolean)
                If value = _Visible Then Return
                _Visible = value
                _Owner.ShowTabs()
            End Set
        End Property
    End Class

    Public Class UltraTabsCollection
        Implements IEnumerable
        Private ReadOnly _Owner As UltraTabControl
        Private ReadOnly _Tabs As New List(Of UltraTab)

        Friend Sub New(owner As UltraTabControl)
            _Owner = owner
        End Sub

        Public Function Add(key As String, text As String, page As UltraTabPageControl) As UltraTab
            Dim tab As New UltraTab(_Owner, key, page) With {.Text = text}
            _Tabs.Add(tab)
            _Owner.ShowTabs()
            Return tab
        End Function

        Default Public ReadOnly Property Item(key As String) As UltraTab
            Get
                Return _Tabs.FirstOrDefault(Function(t) t.Key = key)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _Tabs.Count
            End Get
        End Property

        Public Function GetEnumerator() As TabEnumerator
            Return New TabEnumerator(_Tabs)
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _Tabs.GetEnumerator()
        End Function

        Public Class TabEnumerator
            Private ReadOnly _Tabs As List(Of UltraTab)
            Private _Index As Integer = -1

            Friend Sub New(tabs As List(Of UltraTab))
                _Tabs = tabs
            End Sub

            Public Function MoveNext() As Boolean
                _Index += 1
                Return _Index < _Tabs.Count
            End Function

            Public ReadOnly Property Current As UltraTab
                Get
                    Return _Tabs(_Index)
                End Get
            End Property
        End Class
    End Class

    Public Class UltraTabControl
        Inherits TabControl

        Public Sub New()
            Tabs = New UltraTabsCollection(Me)
        End Sub

        Public ReadOnly Property Tabs As UltraTabsCollection

        Public Shadows Property SelectedTab As UltraTab
            Get
                For Each tab As UltraTab In DirectCast(Tabs, IEnumerable)
                    If tab.TabPage Is MyBase.SelectedTab Then Return tab
                Next
                Return Nothing
            End Get
            Set(value As UltraTab)
                If value IsNot Nothing AndAlso value.Visible Then MyBase.SelectedTab = value.TabPage
            End Set
        End Property

        ''' <summary>
        ''' Puts the pages of the visible tabs into the tab control, in their order; only the pages
        ''' that come or go are touched, and the focus leaves a page before it goes.
        ''' </summary>
        Friend Sub ShowTabs()
            Dim selected = If(SelectedIndex >= 0 AndAlso SelectedIndex < TabPages.Count, TabPages(SelectedIndex), Nothing)
            Dim wanted = DirectCast(Tabs, IEnumerable).Cast(Of UltraTab)().Where(Function(t) t.Visible).Select(Function(t) DirectCast(t.TabPage, TabPage)).ToList()
            If wanted.SequenceEqual(TabPages.Cast(Of TabPage)()) Then Return
            For Each page In TabPages.Cast(Of TabPage)().Where(Function(p) Not wanted.Contains(p)).ToList()
                If page.ContainsFocus Then Focus()
                TabPages.Remove(page)
            Next
            For index = 0 To wanted.Count - 1
                If index >= TabPages.Count OrElse TabPages(index) IsNot wanted(index) Then TabPages.Insert(index, wanted(index))
            Next
            If selected IsNot Nothing AndAlso wanted.Contains(selected) Then MyBase.SelectedTab = selected
        End Sub
    End Class

End Namespace

Namespace Win.UltraWinListView

    Public Class UltraListViewSubItem
        Public Property Value As Object
    End Class

    Public Class UltraListViewItem
        Private ReadOnly _SubItems As New List(Of UltraListViewSubItem)

        Public Property Key As String
        Public Property Value As Object

        ''' <summary>The sub item of a column; asking for one creates it.</summary>
        Public ReadOnly Property SubItems(index As Integer) As UltraListViewSubItem
            Get
                While _SubItems.Count <= index
                    _SubItems.Add(New UltraListViewSubItem)
                End While
                Return _SubItems(index)
            End Get
        End Property

        Friend Function ToListViewItem() As ListViewItem
            Dim shown As New ListViewItem(If(Value, "").ToString()) With {.Name = Key, .Tag = Me}
            For Each subItem In _SubItems
                shown.SubItems.Add(If(subItem.Value, "").ToString())
            Next
            Return shown
        End Function
    End Class

    Public Class UltraListViewItemsCollection
        Private ReadOnly _Owner As ListView

        Friend Sub New(owner As ListView)
            _Owner = owner
        End Sub

        Public Sub Add(item As UltraListViewItem)
            _Owner.Items.Add(item.ToListViewItem())
        End Sub

        Public Sub Clear()
            _Owner.Items.Clear()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _Owner.Items.Count
            End Get
        End Property
    End Class

    Public Class UltraListView
        Inherits ListView

        Public Sub New()
            View = Windows.Forms.View.Details
            Items = New UltraListViewItemsCollection(Me)
        End Sub

        Public Shadows ReadOnly Property Items As UltraListViewItemsCollection
    End Class

End Namespace

Namespace Win.UltraWinProgressBar
    Public Class UltraProgressBar
        Inherits ProgressBar
    End Class
End Namespace

Namespace Win.UltraWinToolTip

    Public Class UltraToolTipInfo
        Public Property ToolTipText As String
    End Class

    ''' <summary>Sets real tool tips on the controls it is given.</summary>
    Public Class UltraToolTipManager
        Inherits Component
        Private ReadOnly _ToolTip As New ToolTip

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Sub SetUltraToolTip(control As Control, info As UltraToolTipInfo)
            _ToolTip.SetToolTip(control, If(info Is Nothing, Nothing, info.ToolTipText))
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then _ToolTip.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace

Namespace Win.UltraWinScrollBar
    Public Enum ScrollBarDisplayStyle
        Always = 0
        Never = 1
        WhenNeeded = 2
    End Enum
End Namespace

Namespace Win.FormattedLinkLabel

    ''' <summary>Shows its Value as text, read-only, with scroll bars when needed.</summary>
    Public Class UltraFormattedTextEditor
        Inherits TextBox
        Private WithEvents _Appearance As New Appearance

        Public Sub New()
            Multiline = True
            MyBase.ReadOnly = True
        End Sub

        Public Property Appearance As Appearance
            Get
                Return _Appearance
            End Get
            Set(value As Appearance)
                _Appearance = value
                _Appearance.ApplyTo(Me)
            End Set
        End Property

        Public Shadows Property BorderStyle As UIElementBorderStyle
            Get
                Return If(MyBase.BorderStyle = Windows.Forms.BorderStyle.None, UIElementBorderStyle.None, UIElementBorderStyle.Solid)
            End Get
            Set(value As UIElementBorderStyle)
                MyBase.BorderStyle = If(value = UIElementBorderStyle.None, Windows.Forms.BorderStyle.None, Windows.Forms.BorderStyle.FixedSingle)
            End Set
        End Property

        Public Property ScrollBarDisplayStyle As UltraWinScrollBar.ScrollBarDisplayStyle
            Get
                Return If(ScrollBars = Windows.Forms.ScrollBars.None, UltraWinScrollBar.ScrollBarDisplayStyle.Never, UltraWinScrollBar.ScrollBarDisplayStyle.WhenNeeded)
            End Get
            Set(value As UltraWinScrollBar.ScrollBarDisplayStyle)
                ScrollBars = If(value = UltraWinScrollBar.ScrollBarDisplayStyle.Never, Windows.Forms.ScrollBars.None, Windows.Forms.ScrollBars.Vertical)
            End Set
        End Property

        Public Property Value As Object
            Get
                Return Text
            End Get
            Set(value As Object)
                Text = If(value Is Nothing, "", value.ToString())
            End Set
        End Property

        Private Sub _Appearance_Changed(sender As Object, e As EventArgs) Handles _Appearance.Changed
            _Appearance.ApplyTo(Me)
        End Sub
    End Class

End Namespace
