' Stand-in for Infragistics.Win.UltraWinEditors (text, numeric, track bar, combo, check and
' picture editors).
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports Infragistics.Win

Namespace Win.UltraWinEditors

    Public Class EditorButton
        Public Sub New()
        End Sub

        Public Sub New(key As String)
            Me.Key = key
        End Sub

        Public Property Key As String
        Public Property Text As String
    End Class

    Public Class EditorButtonEventArgs
        Inherits EventArgs

        Public Sub New(button As EditorButton)
            Me.Button = button
        End Sub

        Public ReadOnly Property Button As EditorButton
    End Class

    Public Delegate Sub EditorButtonEventHandler(sender As Object, e As EditorButtonEventArgs)

    ''' <summary>The editor buttons of a text editor, each shown as a button at its right edge.</summary>
    Public Class EditorButtonsCollection
        Inherits Collection(Of EditorButton)
        Private ReadOnly _Owner As UltraTextEditor

        Friend Sub New(owner As UltraTextEditor)
            _Owner = owner
        End Sub

        ''' <summary>
        ''' Only insertion shows a button: in this stub, removing or replacing an item leaves its
        ''' shown button on the editor and still wired to click, while Infragistics takes a removed
        ''' button off the editor.
        ''' </summary>
        Protected Overrides Sub InsertItem(index As Integer, item As EditorButton)
            MyBase.InsertItem(index, item)
            Dim shown As New Button With {.Text = If(String.IsNullOrEmpty(item.Text), "...", item.Text), .Dock = DockStyle.Right, .BackColor = SystemColors.Control, .ForeColor = SystemColors.ControlText, .Cursor = Cursors.Default, .Tag = item}
            shown.Width = Math.Max(24, TextRenderer.MeasureText(shown.Text, shown.Font).Width + 8)
            ' Mono draws no text on a button lower than its font with its padding: the caption is drawn here.
            AddHandler shown.Paint, Sub(sender, e) TextRenderer.DrawText(e.Graphics, shown.Text, shown.Font, shown.ClientRectangle, shown.ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            AddHandler shown.Click, Sub() _Owner.OnEditorButtonClick(New EditorButtonEventArgs(item))
            _Owner.Controls.Add(shown)
        End Sub
    End Class

    Public Class UltraTextEditor
        Inherits TextBox
        Implements ISupportInitialize

        Public Event EditorButtonClick As EditorButtonEventHandler
        Public Event ValueChanged As EventHandler

        Public Sub New()
            ButtonsRight = New EditorButtonsCollection(Me)
        End Sub

        Public ReadOnly Property ButtonsRight As EditorButtonsCollection
        ''' <summary>
        ''' NullText and NullTextAppearance are only stored and never drawn in this stub, whereas
        ''' Infragistics shows NullText in the editor while it holds no value.
        ''' </summary>
        Public Property NullText As String
        Public Property NullTextAppearance As New Appearance
        Public Property AlwaysInEditMode As Boolean

        Public Property Value As Object
            Get
                Return Text
            End Get
            Set(value As Object)
                Text = If(value Is Nothing, "", value.ToString())
            End Set
        End Property

        Friend Sub OnEditorButtonClick(e As EditorButtonEventArgs)
            RaiseEvent EditorButtonClick(Me, e)
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            RaiseEvent ValueChanged(Me, e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A numeric editor; Value, MinValue and MaxValue are Objects, values are kept in range.</summary>
    Public Class UltraNumericEditor
        Inherits NumericUpDown

        Public Shadows Property Value As Object
            Get
                Return MyBase.Value
            End Get
            Set(value As Object)
                MyBase.Value = Math.Min(Maximum, Math.Max(Minimum, CDec(value)))
            End Set
        End Property

        Public Property MinValue As Object
            Get
                Return Minimum
            End Get
            Set(value As Object)
                Minimum = CDec(value)
            End Set
        End Property

        Public Property MaxValue As Object
            Get
                Return Maximum
            End Get
            Set(value As Object)
                Maximum = CDec(value)
            End Set
        End Property

        Public Sub SelectAll()
            [Select](0, Text.Length)
        End Sub
    End Class

    Public Class UltraTrackBar
        Inherits TrackBar

        Public Property MinValue As Integer
            Get
                Return Minimum
            End Get
            Set(value As Integer)
                Minimum = value
            End Set
        End Property

        Public Property MaxValue As Integer
            Get
                Return Maximum
            End Get
            Set(value As Integer)
                Maximum = value
            End Set
        End Property
    End Class

    Public Class UltraCheckEditor
        Inherits CheckBox
    End Class

    ''' <summary>An item of a combo editor: a data value and the text shown for it.</summary>
    Public Class ValueListItem
        Public Sub New(dataValue As Object, displayText As String)
            Me.DataValue = dataValue
            Me.DisplayText = displayText
        End Sub

        Public Property DataValue As Object
        Public Property DisplayText As String

        Public Overrides Function ToString() As String
            Return DisplayText
        End Function
    End Class

    Public Class ValueListItemsCollection
        Implements IEnumerable(Of ValueListItem)
        Private ReadOnly _Items As ComboBox.ObjectCollection

        Friend Sub New(items As ComboBox.ObjectCollection)
            _Items = items
        End Sub

        Public Function Add(dataValue As Object, displayText As String) As ValueListItem
            Dim item As New ValueListItem(dataValue, displayText)
            _Items.Add(item)
            Return item
        End Function

        Public Sub Remove(item As ValueListItem)
            _Items.Remove(item)
        End Sub

        Public Sub Clear()
            _Items.Clear()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _Items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As ValueListItem
            Get
                Return DirectCast(_Items(index), ValueListItem)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of ValueListItem) Implements IEnumerable(Of ValueListItem).GetEnumerator
            Return _Items.Cast(Of ValueListItem)().ToList().GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ''' <summary>A drop-down list of items that hold a data value and a display text.</summary>
    Public Class UltraComboEditor
        Inherits ComboBox

        Public Event ValueChanged As EventHandler

        Public Sub New()
            DropDownStyle = ComboBoxStyle.DropDownList
            Items = New ValueListItemsCollection(MyBase.Items)
            ' Mono's ComboBox turns its selection on the wheel in a MouseWheel handler of its own,
            ' even when a handler of the program marks the wheel Handled: that handler is taken
            ' out, and OnMouseWheel turns the selection after the program's handlers.
            Dim key = GetType(Control).GetField("MouseWheelEvent", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)?.GetValue(Nothing)
            If key IsNot Nothing Then Events.RemoveHandler(key, Events(key))
        End Sub

        Public Shadows ReadOnly Property Items As ValueListItemsCollection

        Public Shadows Property SelectedItem As ValueListItem
            Get
                Return TryCast(MyBase.SelectedItem, ValueListItem)
            End Get
            Set(value As ValueListItem)
                MyBase.SelectedItem = value
            End Set
        End Property

        ''' <summary>The data value of the selected item; setting it selects the item holding that value.</summary>
        Public Property Value As Object
            Get
                Return If(SelectedItem Is Nothing, Nothing, SelectedItem.DataValue)
            End Get
            Set(value As Object)
                SelectedItem = Items.FirstOrDefault(Function(i) Equals(i.DataValue, value))
            End Set
        End Property

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            RaiseEvent ValueChanged(Me, e)
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            Dim wheel = If(TryCast(e, HandledMouseEventArgs), New HandledMouseEventArgs(e.Button, e.Clicks, e.X, e.Y, e.Delta))
            MyBase.OnMouseWheel(wheel)
            If Not wheel.Handled AndAlso MyBase.Items.Count > 0 Then SelectedIndex = Math.Max(0, Math.Min(MyBase.Items.Count - 1, SelectedIndex - e.Delta \ 120))
        End Sub
    End Class

    ''' <summary>A picture box with an Appearance (back and border colour) and a border style.</summary>
    Public Class UltraPictureBox
        Inherits PictureBox
        Private WithEvents _Appearance As New Appearance
        Private _BorderStyle As UIElementBorderStyle

        Public Sub New()
            SizeMode = PictureBoxSizeMode.Zoom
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
                Return _BorderStyle
            End Get
            Set(value As UIElementBorderStyle)
                _BorderStyle = value
                Invalidate()
            End Set
        End Property

        Public Property BorderShadowDepth As Integer
        ''' <summary>
        ''' ImageTransparentColor is only stored in this stub and the image is drawn with that
        ''' colour as it is, while Infragistics draws pixels of that colour as transparent.
        ''' </summary>
        Public Property ImageTransparentColor As Color
        Public Property UseAppStyling As Boolean
        Public Property UseOsThemes As DefaultableBoolean

        Private Sub _Appearance_Changed(sender As Object, e As EventArgs) Handles _Appearance.Changed
            _Appearance.ApplyTo(Me)
        End Sub

        Protected Overrides Sub OnPaint(pe As PaintEventArgs)
            MyBase.OnPaint(pe)
            If _BorderStyle = UIElementBorderStyle.None OrElse _BorderStyle = UIElementBorderStyle.Default Then Return
            Dim colour = If(_Appearance.BorderColor.IsEmpty, SystemColors.ControlDark, _Appearance.BorderColor)
            Dim width = If(_BorderStyle = UIElementBorderStyle.Rounded4Thick, 3, 1)
            Using pen As New Pen(colour, width)
                pe.Graphics.DrawRectangle(pen, width \ 2, width \ 2, ClientSize.Width - width, ClientSize.Height - width)
            End Using
        End Sub
    End Class

End Namespace
