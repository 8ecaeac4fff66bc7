' Stand-in for Infragistics.Win.UltraWinDock: panes are the docked controls themselves.
Imports System.ComponentModel
Imports Infragistics.Win

Namespace Win.UltraWinDock

    Public Enum DockedSide
        Left = 0
        Right = 1
        Top = 2
        Bottom = 3
    End Enum

    Public Class PaneSettings
        Public Property AllowDragging As DefaultableBoolean
    End Class

    ''' <summary>The pane of one docked control: Close hides it, Dock docks it at a side of its parent.</summary>
    Public Class DockableControlPane
        Friend Sub New(control As Control)
            Me.Control = control
        End Sub

        Public ReadOnly Property Control As Control

        Public Sub Close()
            Control.Visible = False
        End Sub

        Public Sub Dock(side As DockedSide)
            Control.Dock = {DockStyle.Left, DockStyle.Right, DockStyle.Top, DockStyle.Bottom}(side)
            Control.Visible = True
        End Sub
    End Class

    Public Class UltraDockManager
        Inherits Component
        Private ReadOnly _Panes As New Dictionary(Of Control, DockableControlPane)

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Property HostControl As Control
        Public ReadOnly Property DefaultPaneSettings As New PaneSettings
        Public Property ShowPinButton As Boolean = True
        Public Property ImageSizeTab As Size

        Public Function PaneFromControl(control As Control) As DockableControlPane
            Dim pane As DockableControlPane = Nothing
            If Not _Panes.TryGetValue(control, pane) Then
                pane = New DockableControlPane(control)
                _Panes.Add(control, pane)
            End If
            Return pane
        End Function

        ''' <summary>
        ''' Restores a saved layout: one line a pane, "control name|Visible|DockStyle". A missing
        ''' file throws, as reading it does.
        ''' </summary>
        Public Sub LoadFromBinary(fileName As String)
            For Each line In IO.File.ReadAllLines(fileName)
                Dim parts = line.Split("|"c)
                If parts.Length < 3 OrElse HostControl Is Nothing Then Continue For
                Dim found = HostControl.Controls.Find(parts(0), True)
                If found.Length = 0 Then Continue For
                found(0).Dock = CType([Enum].Parse(GetType(DockStyle), parts(2)), DockStyle)
                found(0).Visible = Boolean.Parse(parts(1))
            Next
        End Sub

        ''' <summary>Saves the layout LoadFromBinary reads: the panes are the controls in the docking areas.</summary>
        Public Sub SaveAsBinary(fileName As String)
            Dim lines As New List(Of String)
            For Each area In HostControl.Controls.OfType(Of WindowDockingArea)()
                For Each pane As Control In area.Controls
                    lines.Add(String.Join("|", pane.Name, pane.Visible, pane.Dock))
                Next
            Next
            IO.File.WriteAllLines(fileName, lines)
        End Sub
    End Class

    Public Class DockableWindow
        Inherits Panel
    End Class

    ''' <summary>
    ''' A docking area: each pane that comes into it gets a caption with its text and a close
    ''' button that hides the pane, as DockableControlPane.Close does.
    ''' </summary>
    Public Class WindowDockingArea
        Inherits Panel

        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            Dim pane = e.Control
            Dim caption As New Label With {.Dock = DockStyle.Top, .Height = 20, .Text = pane.Text, .TextAlign = ContentAlignment.MiddleLeft, .BackColor = SystemColors.ActiveCaption, .ForeColor = SystemColors.ActiveCaptionText}
            Dim close As New Label With {.Name = pane.Name & "Close", .Dock = DockStyle.Right, .Width = 20, .Text = "X", .TextAlign = ContentAlignment.MiddleCenter, .BorderStyle = BorderStyle.FixedSingle, .Cursor = Cursors.Hand}
            AddHandler close.Click, Sub() pane.Visible = False
            AddHandler pane.TextChanged, Sub() caption.Text = pane.Text
            caption.Controls.Add(close)
            pane.Controls.Add(caption)
        End Sub
    End Class

    Public Class UnpinnedTabArea
        Inherits Panel
    End Class

    Public Class AutoHideControl
        Inherits Panel
    End Class

End Namespace
