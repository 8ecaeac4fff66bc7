''' <summary>
''' A wait form that passes caption and description to its base class and then mirrors them into its
''' progress panel. The panel grows in height to fit the text, and commands go to the base class
''' unchanged.
''' </summary>
Public Class WaitForm

    Public Enum WaitFormCommand
        SomeCommandId
    End Enum

    Public Sub New()
        Me.InitializeComponent()
        progressPanel1.AutoHeight = True
    End Sub

    Public Overrides Sub SetCaption(ByVal caption As String)
        MyBase.SetCaption(caption)
        Me.progressPanel1.Caption = caption
    End Sub

    Public Overrides Sub SetDescription(ByVal description As String)
        MyBase.SetDescription(description)
        Me.progressPanel1.Description = description
    End Sub

    Public Overrides Sub ProcessCommand(ByVal cmd As [Enum], ByVal arg As Object)
        MyBase.ProcessCommand(cmd, arg)
    End Sub

End Class
