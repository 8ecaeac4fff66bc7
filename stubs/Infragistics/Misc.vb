' Stand-in for Infragistics.Win.Misc (labels, buttons, panels, group boxes, popups, flow layout).
Imports System.ComponentModel
Imports Infragistics.Win

Namespace Win.Misc

    Public Class UltraLabel
        Inherits Label
        Private WithEvents _Appearance As New Appearance

        Public Property Appearance As Appearance
            Get
                Return _Appearance
            End Get
            Set(value As Appearance)
                _Appearance = value
                _Appearance.ApplyTo(Me)
            End Set
        End Property

        Private Sub _Appearance_Changed(sender As Object, e As EventArgs) Handles _Appearance.Changed
            _Appearance.ApplyTo(Me)
        End Sub
    End Class

    Public Class UltraButton
        Inherits Button
        Private WithEvents _Appearance As New Appearance

        Public Property Appearance As Appearance
            Get
                Return _Appearance
            End Get
            Set(value As Appearance)
                _Appearance = value
                _Appearance.ApplyTo(Me)
            End Set
        End Property
        Public Property HotTrackAppearance As New Appearance
        Public Property UseHotTracking As DefaultableBoolean
        Public Property ShowFocusRect As Boolean
        Public Property UseAppStyling As Boolean
        Public Property UseOsThemes As DefaultableBoolean

        Public Property ButtonStyle As UIElementButtonStyle
            Get
                Return If(FlatStyle = FlatStyle.Flat, UIElementButtonStyle.Flat, UIElementButtonStyle.Default)
            End Get
            Set(value As UIElementButtonStyle)
                FlatStyle = If(value = UIElementButtonStyle.Flat, FlatStyle.Flat, FlatStyle.Standard)
            End Set
        End Property

        Private Sub _Appearance_Changed(sender As Object, e As EventArgs) Handles _Appearance.Changed
            _Appearance.ApplyTo(Me)
        End Sub

        Protected Overrides Sub OnEnabledChanged(e As EventArgs)
            MyBase.OnEnabledChanged(e)
            _Appearance.ApplyTo(Me)
        End Sub

        Protected Overrides Sub OnMouseEnter(e As EventArgs)
            MyBase.OnMouseEnter(e)
            If UseHotTracking = DefaultableBoolean.True Then HotTrackAppearance.ApplyTo(Me)
        End Sub

        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            MyBase.OnMouseLeave(e)
            If UseHotTracking = DefaultableBoolean.True Then _Appearance.ApplyTo(Me)
        End Sub
    End Class

    ''' <summary>A panel whose controls live in ClientArea, a child panel that fills it.</summary>
    Public Class UltraPanel
        Inherits Panel
        Private WithEvents _ClientArea As New ClientAreaPanel With {.Dock = DockStyle.Fill}

        Public Event DoubleClickClient As EventHandler

        Public Sub New()
            Controls.Add(_ClientArea)
        End Sub

        Public ReadOnly Property ClientArea As Panel
            Get
                Return _ClientArea
            End Get
        End Property

        ''' <summary>Enables the panel's contents, its client area; a pane caption beside it stays usable.</summary>
        Public Shadows Property Enabled As Boolean
            Get
                Return _ClientArea.Enabled
            End Get
            Set(value As Boolean)
                _ClientArea.Enabled = value
            End Set
        End Property

        Private Sub _ClientArea_DoubleClick(sender As Object, e As EventArgs) Handles _ClientArea.DoubleClick
            RaiseEvent DoubleClickClient(Me, e)
        End Sub

        ''' <summary>
        ''' The client area takes the panel's size at once, even while layout is suspended, so that
        ''' its anchored controls keep the distances the designer gives them.
        ''' </summary>
        Protected Overrides Sub OnSizeChanged(e As EventArgs)
            MyBase.OnSizeChanged(e)
            _ClientArea.Size = DisplayRectangle.Size
        End Sub

        ''' <summary>
        ''' The client area. Mono hands the mouse wheel to the control with the focus, or to none, so a
        ''' wheel turned over a scrolling client area, with the focus in its window or nowhere,
        ''' scrolls the client area.
        ''' </summary>
        Private Class ClientAreaPanel
            Inherits Panel
            Implements IMessageFilter

            Public Sub New()
                Application.AddMessageFilter(Me)
            End Sub

            Private Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
                Const WM_MOUSEWHEEL As Integer = &H20A
                If m.Msg <> WM_MOUSEWHEEL OrElse Not AutoScroll OrElse Not VerticalScroll.Visible OrElse Not Visible OrElse (ModifierKeys And Keys.Control) = Keys.Control Then Return False
                If FindForm() Is Nothing OrElse Not (m.HWnd = IntPtr.Zero OrElse FindForm().ContainsFocus) OrElse Not RectangleToScreen(ClientRectangle).Contains(MousePosition) Then Return False
                Dim delta = CInt((m.WParam.ToInt64() >> 16) And &HFFFF)
                OnMouseWheel(New MouseEventArgs(MouseButtons.None, 0, 0, 0, If(delta >= &H8000, delta - &H10000, delta)))
                Return True
            End Function

            Protected Overrides Sub Dispose(disposing As Boolean)
                Application.RemoveMessageFilter(Me)
                MyBase.Dispose(disposing)
            End Sub
        End Class
    End Class

    Public Class UltraGroupBox
        Inherits GroupBox
    End Class

    ''' <summary>Shows its PopupControl in a drop-down at the point given and closes it again.</summary>
    Public Class UltraPopupControlContainer
        Inherits Component
        Private _Host As ToolStripDropDown

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Property PopupControl As Control

        Public ReadOnly Property IsDisplayed As Boolean
            Get
                Return _Host IsNot Nothing AndAlso _Host.Visible
            End Get
        End Property

        Public Sub Show()
            Show(Cursor.Position)
        End Sub

        ''' <summary>Shows the popup for the control at a point in screen coordinates.</summary>
        Public Sub Show(control As Control, location As Point)
            Show(location)
        End Sub

        ''' <summary>Shows the PopupControl in its drop-down, made once for that control and kept for the next time.</summary>
        Public Sub Show(location As Point)
            If PopupControl Is Nothing Then Return
            Close()
            If _Item Is Nothing OrElse _Item.Control IsNot PopupControl Then
                _Host = New ToolStripDropDown With {.Padding = Padding.Empty}
                _Item = New ToolStripControlHost(PopupControl) With {.Margin = Padding.Empty, .Padding = Padding.Empty, .AutoSize = False}
                _Host.Items.Add(_Item)
            End If
            _Item.Size = PopupControl.Size
            _Host.Show(location)
        End Sub

        ''' <summary>Hides the drop-down, not disposing it: a click of its own control may still be under way.</summary>
        Public Sub Close()
            If _Host IsNot Nothing Then _Host.Close()
        End Sub
        Private _Item As ToolStripControlHost

        ''' <summary>The drop-down, and the control it holds, go with the container.</summary>
        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing AndAlso _Host IsNot Nothing Then _Host.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>Lays the controls of its container out in a flow, left to right, wrapping.</summary>
    Public Class UltraFlowLayoutManager
        Inherits Component
        Private WithEvents _ContainerControl As Control
        Private _Suspended As Integer

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Property ContainerControl As Control
            Get
                Return _ContainerControl
            End Get
            Set(value As Control)
                _ContainerControl = value
                PerformLayout(True)
            End Set
        End Property

        Public Property HorizontalGap As Integer = 4
        Public Property VerticalGap As Integer = 4

        Public Sub SuspendLayout()
            _Suspended += 1
        End Sub

        Public Sub ResumeLayout()
            ResumeLayout(True)
        End Sub

        Public Sub ResumeLayout(performLayout As Boolean)
            If _Suspended > 0 Then _Suspended -= 1
            If performLayout Then Me.PerformLayout(True)
        End Sub

        Public Sub PerformLayout(force As Boolean)
            If _ContainerControl Is Nothing OrElse (_Suspended > 0 AndAlso Not force) Then Return
            ' A scrolled container's controls are placed from its scrolled origin.
            Dim scrollable = TryCast(_ContainerControl, ScrollableControl)
            Dim origin = If(scrollable IsNot Nothing, scrollable.AutoScrollPosition, Point.Empty)
            ' The width beside a vertical scroll bar, which Mono keeps inside the client area.
            Dim width = Math.Min(_ContainerControl.ClientSize.Width, _ContainerControl.DisplayRectangle.Width)
            Dim x = HorizontalGap, y = VerticalGap, rowHeight = 0, moved = False
            For Each child As Control In _ContainerControl.Controls
                If Not child.Visible Then Continue For
                If x > HorizontalGap AndAlso x + child.Width > width Then
                    x = HorizontalGap
                    y += rowHeight + VerticalGap
                    rowHeight = 0
                End If
                Dim place As New Point(origin.X + x, origin.Y + y)
                moved = moved OrElse child.Location <> place
                child.Location = place
                x += child.Width + HorizontalGap
                rowHeight = Math.Max(rowHeight, child.Height)
            Next
            ' Mono sizes a scrolling container's scroll range before its Layout event, in which the
            ' controls are placed here, so the container lays out once more: at once when this is
            ' called from outside its layout, else after it.
            If scrollable Is Nothing OrElse Not scrollable.AutoScroll Then Return
            If Not _Laying Then
                _ContainerControl.PerformLayout()
            ElseIf moved AndAlso _ContainerControl.IsHandleCreated Then
                _ContainerControl.BeginInvoke(New MethodInvoker(AddressOf _ContainerControl.PerformLayout))
            End If
        End Sub

        ''' <summary>The container lays out again when it is resized or a child comes, goes, shows or hides.</summary>
        Private Sub Container_Layout(sender As Object, e As LayoutEventArgs) Handles _ContainerControl.Layout
            If _Suspended > 0 OrElse _Laying Then Return
            _Laying = True
            Try
                PerformLayout(False)
            Finally
                _Laying = False
            End Try
        End Sub
        Private _Laying As Boolean
    End Class

End Namespace
