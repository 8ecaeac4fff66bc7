' Stand-in for DevExpress (XtraSplashScreen.SplashScreenManager, XtraWaitForm.WaitForm and
' ProgressPanel): only what fotomakr uses. The manager shows the program's own wait form, a Form
' deriving from XtraWaitForm.WaitForm, on the UI thread. Not the vendor's code.

Namespace XtraWaitForm

    ''' <summary>Base of a wait form: the manager hands it caption, description and commands.</summary>
    Public Class WaitForm
        Inherits Form

        Public Sub New()
            FormBorderStyle = FormBorderStyle.FixedSingle
            ControlBox = False
            ShowInTaskbar = False
            TopMost = True
        End Sub

        Public Overridable Sub SetCaption(caption As String)
            Text = caption
        End Sub

        Public Overridable Sub SetDescription(description As String)
        End Sub

        Public Overridable Sub ProcessCommand(cmd As [Enum], arg As Object)
        End Sub
    End Class

    Public Class AppearanceOptions
        Public Property UseBackColor As Boolean
        Public Property UseFont As Boolean
    End Class

    Public Class AppearanceObject
        Public Property BackColor As Color
        Public Property Font As Font
        Public ReadOnly Property Options As New AppearanceOptions
    End Class

    Public Class LookAndFeel
        Public Property SkinName As String
        Public Property UseDefaultLookAndFeel As Boolean
    End Class

    ''' <summary>Shows a caption and, below it, a description.</summary>
    Public Class ProgressPanel
        Inherits Control

        Public ReadOnly Property Appearance As New AppearanceObject
        Public ReadOnly Property AppearanceCaption As New AppearanceObject
        Public ReadOnly Property AppearanceDescription As New AppearanceObject
        Public ReadOnly Property LookAndFeel As New LookAndFeel
        Public Property ImageHorzOffset As Integer
        Public Property AutoHeight As Boolean
        Private _Caption As String = "Please wait"
        Private _Description As String = ""

        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        End Sub

        Public Property Caption As String
            Get
                Return _Caption
            End Get
            Set(value As String)
                _Caption = If(value, "")
                Invalidate()
            End Set
        End Property

        Public Property Description As String
            Get
                Return _Description
            End Get
            Set(value As String)
                _Description = If(value, "")
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim captionFont = If(AppearanceCaption.Options.UseFont AndAlso AppearanceCaption.Font IsNot Nothing, AppearanceCaption.Font, Font)
            Dim descriptionFont = If(AppearanceDescription.Options.UseFont AndAlso AppearanceDescription.Font IsNot Nothing, AppearanceDescription.Font, Font)
            Dim captionHeight = TextRenderer.MeasureText(e.Graphics, _Caption, captionFont).Height
            TextRenderer.DrawText(e.Graphics, _Caption, captionFont, New Point(ImageHorzOffset, 10), ForeColor)
            TextRenderer.DrawText(e.Graphics, _Description, descriptionFont, New Point(ImageHorzOffset, 14 + captionHeight), ForeColor)
        End Sub
    End Class

End Namespace

Namespace XtraSplashScreen

    ''' <summary>Shows, updates and closes one wait form of the given type over the parent form.</summary>
    Public Class SplashScreenManager
        Private ReadOnly _Parent As Form
        Private ReadOnly _WaitFormType As Type
        Private _WaitForm As XtraWaitForm.WaitForm

        Public Sub New(parentForm As Form, waitFormType As Type, useFadeIn As Boolean, useFadeOut As Boolean)
            _Parent = parentForm
            _WaitFormType = waitFormType
        End Sub

        Public ReadOnly Property IsSplashFormVisible As Boolean
            Get
                Return _WaitForm IsNot Nothing AndAlso Not _WaitForm.IsDisposed AndAlso _WaitForm.Visible
            End Get
        End Property

        Public Sub ShowWaitForm()
            If IsSplashFormVisible Then Return
            _WaitForm = DirectCast(Activator.CreateInstance(_WaitFormType), XtraWaitForm.WaitForm)
            If _Parent IsNot Nothing AndAlso _Parent.Visible Then
                _WaitForm.StartPosition = FormStartPosition.Manual
                _WaitForm.Location = New Point(_Parent.Left + (_Parent.Width - _WaitForm.Width) \ 2, _Parent.Top + (_Parent.Height - _WaitForm.Height) \ 2)
                _WaitForm.Show(_Parent)
            Else
                _WaitForm.StartPosition = FormStartPosition.CenterScreen
                _WaitForm.Show()
            End If
            PaintWaitForm()
        End Sub

        Public Sub SetWaitFormCaption(caption As String)
            If _WaitForm Is Nothing Then Return
            _WaitForm.SetCaption(caption)
            PaintWaitForm()
        End Sub

        Public Sub SetWaitFormDescription(description As String)
            If _WaitForm Is Nothing Then Return
            _WaitForm.SetDescription(description)
            PaintWaitForm()
        End Sub

        Public Sub CloseWaitForm()
            If _WaitForm Is Nothing Then Return
            _WaitForm.Close()
            _WaitForm.Dispose()
            _WaitForm = Nothing
        End Sub

        ''' <summary>
        ''' The caller goes on working on this thread after showing or changing the wait form, and
        ''' under Mono a form is mapped and painted only through the X events that come back: they
        ''' are handled here until each innermost control of the wait form has painted (half a
        ''' second at most).
        ''' </summary>
        Private Sub PaintWaitForm()
            Dim watched As New List(Of Control)
            Dim watch As Action(Of Control) = Nothing
            watch = Sub(control)
                        If control.Controls.Count = 0 Then watched.Add(control)
                        For Each child As Control In control.Controls
                            watch(child)
                        Next
                    End Sub
            watch(_WaitForm)
            Dim unpainted As New HashSet(Of Control)(watched)
            Dim painted As PaintEventHandler = Sub(sender, e) unpainted.Remove(DirectCast(sender, Control))
            watched.ForEach(Sub(control) AddHandler control.Paint, painted)
            _WaitForm.Invalidate(True)
            Dim giveUp = Date.Now.AddMilliseconds(500)
            Do While unpainted.Count > 0 AndAlso Date.Now < giveUp
                Application.DoEvents()
            Loop
            watched.ForEach(Sub(control) RemoveHandler control.Paint, painted)
        End Sub

        ''' <summary>The wait form runs on the calling thread, so it is closed already.</summary>
        Public Sub WaitForSplashFormClose()
        End Sub
    End Class

End Namespace
