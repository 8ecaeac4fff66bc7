Imports System.Reflection

''' <summary>
''' Runs the program's start as the application framework does: the application's Startup
''' handler, then the main window shown (its Load runs the start-up). The test host's HOME is
''' its own (test.runsettings); Clean removes what an earlier start left there.
''' </summary>
Public Module ProgramStart
    Public Sub Clean()
        Dim home = Environment.GetEnvironmentVariable("HOME")
        For Each folder In {Path.Combine(home, "Database"), Path.Combine(home, ".config", "Database"), Path.Combine(home, ".local", "share")}
            If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Next
    End Sub

    Public Function StartMainWindow(Optional ByVal LicenseAgreed As Boolean = True, Optional ByVal FirstStart As Boolean = True) As solvotec.MainWindow
        Dim application As New solvotec.My.MyApplication()
        GetType(solvotec.My.MyApplication).GetMethod("MyApplication_Startup", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(application, {application, Nothing})
        solvotec.My.MySettings.Default.LicenseAgree = LicenseAgreed
        solvotec.My.MySettings.Default.FirstStart = FirstStart
        Dim window As New solvotec.MainWindow()
        window.Show()
        System.Windows.Forms.Application.DoEvents()
        Return window
    End Function

    ''' <summary>Unlocks the program as a licence would, for a test that begins behind the gate.</summary>
    Public Sub License(ByVal Licensed As Boolean)
        Const Module_ As String = "4a2c9dda6fcabebab0436840c23b11d3ddd9c725c6b46419b89fd2ead5e7bbb3"
        e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq.ebPYRNrvyH = If(Licensed, IntelliLock.Licensing.LicenseStatus.Licensed, IntelliLock.Licensing.LicenseStatus.Unlicensed)
        solvotec.RegPlus.MyProtectionTabelle.Remove(Module_)
        If Licensed Then solvotec.RegPlus.MyProtectionTabelle.Add(Module_)
    End Sub

    ''' <summary>
    ''' Puts a desktop opener first on the PATH that writes down the address it is given, and
    ''' returns the file it writes to.
    ''' </summary>
    Public Function RecordingOpener() As String
        Dim folder = Path.Combine(Path.GetTempPath(), "fotomakr-tests-opener")
        Directory.CreateDirectory(folder)
        Dim opened = Path.Combine(folder, "opened.txt")
        File.Delete(opened)
        Dim opener = Path.Combine(folder, "xdg-open")
        File.WriteAllText(opener, "#!/bin/sh" & vbLf & "echo ""$1"" > " & opened & vbLf)
        Process.Start(New ProcessStartInfo("chmod", "+x " & opener) With {.UseShellExecute = False}).WaitForExit()
        Dim searchPath = Environment.GetEnvironmentVariable("PATH")
        If Not searchPath.StartsWith(folder) Then Environment.SetEnvironmentVariable("PATH", folder & ":" & searchPath)
        Return opened
    End Function
End Module

''' <summary>
''' Fills and confirms a dialog the program shows: the action runs on the latest modal form of type T
''' that opens, from a timer of the dialog's own message loop.
''' </summary>
Public Module Dialogs
    Public Sub WhenShown(Of T As Form)(ByVal action As Action(Of T))
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim dialog = System.Windows.Forms.Application.OpenForms.OfType(Of T)().LastOrDefault(Function(f) f.Modal)
                                   If dialog Is Nothing Then Return
                                   timer.Stop()
                                   timer.Dispose()
                                   action(dialog)
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>Acts on the next modal form that opens over the given dialog, such as its message box.</summary>
    Public Sub WhenShownOver(ByVal dialog As Form, ByVal action As Action(Of Form))
        WhenShown(Of Form)(Sub(shown)
                               If shown Is dialog Then
                                   WhenShownOver(dialog, action)
                               Else
                                   action(shown)
                               End If
                           End Sub)
    End Sub

    ''' <summary>Waits, handling the window's messages, until the condition holds (at most 5 s).</summary>
    Public Function Eventually(ByVal condition As Func(Of Boolean)) As Boolean
        Dim waited = Stopwatch.StartNew()
        While Not condition() AndAlso waited.ElapsedMilliseconds < 5000
            System.Windows.Forms.Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Return condition()
    End Function

    ''' <summary>Every control inside the given one, at any depth, such as a file dialog's boxes.</summary>
    Public Function Descendants(control As Control) As IEnumerable(Of Control)
        Return control.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(Descendants(c)))
    End Function

    ''' <summary>Calls a private member of the window, as its own handlers do.</summary>
    Public Function CallPrivate(ByVal target As Object, ByVal name As String, ParamArray args As Object()) As Object
        Return target.GetType().GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, args.Select(Function(a) a.GetType()).ToArray(), Nothing).Invoke(target, args)
    End Function
End Module

''' <summary>
''' Tests on the started main window, behind a licence the test sets itself, with the hand-made
''' files of data/ in a folder of their own.
''' </summary>
Public MustInherit Class LicensedWindowTests
    Implements IDisposable

    Protected ReadOnly Folder As String = TestFiles.CopyData()
    Protected ReadOnly Window As solvotec.MainWindow

    Protected Sub New()
        ProgramStart.Clean()
        ProgramStart.License(True)
        Window = ProgramStart.StartMainWindow()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' A project never saved gets a name, so that closing saves it without asking where.
        If String.IsNullOrEmpty(Window.Project.ProjectFileName) Then Window.Project.ProjectFileName = Path.Combine(Folder, "project.fmp")
        Window.Close()
        Window.Dispose()
        ProgramStart.License(False)
        Directory.Delete(Folder, True)
    End Sub
End Class
