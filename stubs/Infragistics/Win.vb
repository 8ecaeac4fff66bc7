' Stand-in for the Infragistics Windows Forms library (Infragistics.Win): only the types and
' members fotomakr uses, each control deriving from the Windows Forms control that does the same
' work. Not the vendor's code.
Imports System.ComponentModel

Namespace Win

    Public Enum DefaultableBoolean
        [Default] = 0
        [True] = 1
        [False] = 2
    End Enum

    Public Enum UIElementBorderStyle
        [Default] = 0
        None = 1
        Solid = 2
        Rounded4Thick = 3
    End Enum

    Public Enum UIElementButtonStyle
        [Default] = 0
        Flat = 1
    End Enum

    ''' <summary>Font settings of an Appearance ("True"/"False" strings), shown when the Appearance is given to a control.</summary>
    Public Class FontData
        Public Property Name As String
        Public Property SizeInPoints As Single
        Public Property BoldAsString As String
        Public Property ItalicAsString As String
        Public Property StrikeoutAsString As String
        Public Property UnderlineAsString As String

        ''' <summary>The font these settings make from the given one, or Nothing when none is set.</summary>
        Friend Function ToFont(baseFont As Font) As Font
            If Name Is Nothing AndAlso SizeInPoints = 0 AndAlso BoldAsString Is Nothing AndAlso ItalicAsString Is Nothing AndAlso StrikeoutAsString Is Nothing AndAlso UnderlineAsString Is Nothing Then Return Nothing
            Dim style = baseFont.Style
            If BoldAsString IsNot Nothing Then style = If(BoldAsString = "True", style Or FontStyle.Bold, style And Not FontStyle.Bold)
            If ItalicAsString IsNot Nothing Then style = If(ItalicAsString = "True", style Or FontStyle.Italic, style And Not FontStyle.Italic)
            If StrikeoutAsString IsNot Nothing Then style = If(StrikeoutAsString = "True", style Or FontStyle.Strikeout, style And Not FontStyle.Strikeout)
            If UnderlineAsString IsNot Nothing Then style = If(UnderlineAsString = "True", style Or FontStyle.Underline, style And Not FontStyle.Underline)
            Return New Font(If(Name, baseFont.FontFamily.Name), If(SizeInPoints > 0, SizeInPoints, baseFont.SizeInPoints), style)
        End Function
    End Class

    ''' <summary>Colours, image, font and alignment that a control shows; a change is shown at once.</summary>
    Public Class Appearance
        Public Event Changed As EventHandler
        Private _BackColor, _ForeColor, _BorderColor, _BackColorDisabled As Color
        Private _Image As Object
        Private _TextHAlignAsString As String
        Private ReadOnly _FontData As New FontData

        Public Property BackColor As Color
            Get
                Return _BackColor
            End Get
            Set(value As Color)
                _BackColor = value
                OnChanged()
            End Set
        End Property
        Public Property ForeColor As Color
            Get
                Return _ForeColor
            End Get
            Set(value As Color)
                _ForeColor = value
                OnChanged()
            End Set
        End Property
        Public Property BorderColor As Color
            Get
                Return _BorderColor
            End Get
            Set(value As Color)
                _BorderColor = value
                OnChanged()
            End Set
        End Property
        Public Property BackColorDisabled As Color
            Get
                Return _BackColorDisabled
            End Get
            Set(value As Color)
                _BackColorDisabled = value
                OnChanged()
            End Set
        End Property
        Public Property Image As Object
            Get
                Return _Image
            End Get
            Set(value As Object)
                _Image = value
                OnChanged()
            End Set
        End Property
        Public Property TextHAlignAsString As String
            Get
                Return _TextHAlignAsString
            End Get
            Set(value As String)
                _TextHAlignAsString = value
                OnChanged()
            End Set
        End Property
        Public ReadOnly Property FontData As FontData
            Get
                Return _FontData
            End Get
        End Property

        Public Sub ResetBorderColor()
            BorderColor = Color.Empty
        End Sub

        Private Sub OnChanged()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Shows the settings on the control: colours, image, font and text alignment.</summary>
        Friend Sub ApplyTo(control As Control)
            If Not _BackColor.IsEmpty Then control.BackColor = If(control.Enabled OrElse _BackColorDisabled.IsEmpty, _BackColor, _BackColorDisabled)
            If Not _ForeColor.IsEmpty Then control.ForeColor = _ForeColor
            Dim font = _FontData.ToFont(control.Font)
            If font IsNot Nothing Then control.Font = font
            Dim image = TryCast(_Image, Drawing.Image)
            Dim alignment = If(_TextHAlignAsString = "Right", ContentAlignment.MiddleRight, If(_TextHAlignAsString = "Center", ContentAlignment.MiddleCenter, ContentAlignment.MiddleLeft))
            If TypeOf control Is ButtonBase Then
                DirectCast(control, ButtonBase).Image = image
            ElseIf TypeOf control Is Label Then
                DirectCast(control, Label).Image = image
                If _TextHAlignAsString IsNot Nothing Then DirectCast(control, Label).TextAlign = alignment
            ElseIf TypeOf control Is PictureBox AndAlso image IsNot Nothing Then
                DirectCast(control, PictureBox).Image = image
            End If
            control.Invalidate()
        End Sub
    End Class

End Namespace

Namespace Win.AppStyling
    ''' <summary>Application styling: the style file is read and kept; the stand-in draws no styles.</summary>
    Public Class StyleManager
        Public Shared Property StyleFile As String

        Public Shared Sub Load(fileName As String)
            StyleFile = fileName
        End Sub
    End Class
End Namespace

Namespace Win.AppStyling.Runtime
    Public Class AppStylistRuntime
        Inherits Component
    End Class
End Namespace
