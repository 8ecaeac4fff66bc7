' Checks in the background whether a newer release of one product is published and, if so, shows a
' control the caller supplied, with the download URL stored in it. DoWork reads the update XML
' named in settings and picks an entry by product ID and enabled flag. The helper functions turn
' that entry into a version and a URL. RunWorkerCompleted compares the version with the running
' assembly's, and Execute later opens the stored URL.
Imports System.ComponentModel

Public NotInheritable Class ProgramUpdates
    Private ProductUID As Guid
    Private NewUpdateControl As Control

    ''' <summary>
    ''' Both fields are set before the worker starts because DoWork reads ProductUID; the worker
    ''' itself comes from its field initializer, which runs before this body.
    ''' </summary>
    Sub New(ByVal UpdateControl As Control, ByVal ProductUID As Guid)
        NewUpdateControl = UpdateControl
        Me.ProductUID = ProductUID
        UpdateBackgroundWorker.RunWorkerAsync()
    End Sub

    Private Shared Function GetVersion(ByVal xml As XElement) As Version
        Dim _Namespace = XNamespace.Get("")
        Dim _version As XName = _Namespace.GetName("version")
        Dim _major As XName = _Namespace.GetName("major")
        Dim _minor As XName = _Namespace.GetName("minor")
        Dim _build As XName = _Namespace.GetName("build")
        Dim _revision As XName = _Namespace.GetName("revision")
        ' Each part is the text of the first matching element under a version element, converted
        ' implicitly to Integer, so a non-numeric value throws and DoWork then cancels the check.
        Dim _MajorValue As Integer = xml.Descendants(_version).
            Descendants(_major).Value
        Dim _MinorValue As Integer = xml.Descendants(_version).
            Descendants(_minor).Value
        Dim _BuildValue As Integer = xml.Descendants(_version).
            Descendants(_build).Value
        Dim _RevisionValue As Integer = xml.Descendants(_version).
            Descendants(_revision).Value
        Return New Version(_MajorValue, _MinorValue, _BuildValue, _RevisionValue)
    End Function

    Private Shared Function GetUrl(ByVal xml As XElement) As String
        Dim _Namespace = XNamespace.Get("")
        Dim _url As XName = _Namespace.GetName("url")
        Try
            Dim _UrlValue As String = xml.Descendants(_url).Value
            ' A missing url element, or a value that is not an absolute http or https address,
            ' falls back to the fixed downloads page with the assembly name as the fragment.
            If String.IsNullOrWhiteSpace(_UrlValue) OrElse Not IsWebUrl(_UrlValue) Then
                _UrlValue = String.Format("{0}{1}",
                                          "http://www.vendor.example/brilliance/downloads.aspx#",
                                          My.Application.Info.AssemblyName)
            End If
            Return _UrlValue
        Catch ex As Exception
            MessageBox.Show(ex.ToString,
                            My.Application.Info.AssemblyName,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
            Return String.Format("{0}{1}",
                                 "http://www.vendor.example/brilliance/downloads.aspx#",
                                 My.Application.Info.AssemblyName)
        End Try
    End Function

    Private Shared Function IsWebUrl(ByVal value As String) As Boolean
        Dim _Uri As Uri = Nothing
        If Not Uri.TryCreate(value.Trim(), UriKind.Absolute, _Uri) Then
            Return False
        End If
        Return _Uri.Scheme = Uri.UriSchemeHttp OrElse _Uri.Scheme = Uri.UriSchemeHttps
    End Function

    Private Shared Function GetEnabled(ByVal xml As XElement) As Boolean
        Dim _Namespace = XNamespace.Get("")
        Dim _import As XName = _Namespace.GetName("enabled")
        Try
            ' The comparison is exact and case-sensitive, so yes, True or a missing element all
            ' disable the entry.
            Return xml.Descendants(_import).Value = "Yes"
        Catch ex As Exception
            MessageBox.Show(ex.ToString, My.Application.Info.AssemblyName,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Private Shared Function GetProductGuid(ByVal xml As XElement, ByVal ProductID As Guid) As Boolean
        Try
            ' A missing ID attribute or a malformed GUID throws; the error is shown and the entry
            ' counts as not matching.
            Dim _guid = New Guid(xml.Attribute("ID").Value)
            Return _guid = ProductID
        Catch ex As Exception
            MessageBox.Show(ex.ToString, My.Application.Info.AssemblyName,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Private Sub UpdateBackgroundWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles UpdateBackgroundWorker.DoWork
        Try
            Dim _PackageXML As XDocument = XDocument.Load(My.Settings.UpdateXmlLocation)
            ' Only direct children of the root are scanned, in document order; Exit For makes the
            ' first enabled matching entry win, and with no match Result stays Nothing.
            Dim _Query As IEnumerable(Of XElement) = XElement.Parse(_PackageXML.ToString).Elements
            For Each hXML As XElement In _Query
                If (GetProductGuid(hXML, Me.ProductUID)) AndAlso
                    (GetEnabled(hXML)) Then
                    e.Result = {GetVersion(hXML), GetUrl(hXML)}
                    Exit For
                End If
            Next
        Catch ex As Exception
            ' Cancel makes the completed handler see Cancelled and return, so a load or parse
            ' failure ends the check silently.
            e.Cancel = True
        End Try
    End Sub

    Private Sub UpdateBackgroundWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles UpdateBackgroundWorker.RunWorkerCompleted
        If e.Cancelled Then
            Exit Sub
        End If
        If e.Result Is Nothing Then
            Exit Sub
        End If
        Dim _Result As Object() = e.Result
        Dim _Version As Version = _Result(0)
        Dim _URL As String = _Result(1)
        If _Version > My.Application.Info.Version Then
            Me.NewUpdateControl.Visible = True
            Me.NewUpdateControl.Tag = _URL
        End If
    End Sub

    Public Sub Execute()
        ' Tag holds the URL only after a newer version was found, and it is passed as the argument
        ' to the program named by that MainWindow member.
        Process.Start(MainWindow.MainWindowMessagesMgrEditorButtonToolOpenUrl, Me.NewUpdateControl.Tag.ToString)
    End Sub

    Private WithEvents UpdateBackgroundWorker As New BackgroundWorker
End Class
