''' <summary>
''' B21 help, B24 program updates, B25 layout reset, B26 services banner and B27 wait form, on the
''' started window. Addresses go to a desktop opener that records them.
''' </summary>
Public Class WindowServicesTests

    <Fact>
    Public Sub F1ShowsTheShortcutTableAndEscapeClosesIt()
        ProgramStart.Clean()
        Using window = ProgramStart.StartMainWindow()
            Dim colorBalance As String = Nothing
            Dialogs.WhenShown(Of solvotec.Help)(Sub(help)
                                                    colorBalance = help.TableLayoutPanel1.GetControlFromPosition(1, 8).Text
                                                    Dialogs.CallPrivate(help, "HandleKeyDownAction", help, New KeyEventArgs(Keys.Escape))
                                                End Sub)
            Threading.Thread.Sleep(310)
            Dialogs.CallPrivate(window, "MainWindow_KeyDown", window, New KeyEventArgs(Keys.F1))
            Assert.Equal("Change image Color Balance.", colorBalance)
            window.Close()
        End Using
    End Sub

    <Fact>
    Public Sub AnUpdateInTheFeedShowsTheIconAndItsClickOpensTheDownloadAddress()
        ProgramStart.Clean()
        Dim opened = ProgramStart.RecordingOpener()
        solvotec.My.MySettings.Default.UpdateXmlLocation = Feed("<url>http://127.0.0.1/download</url>")
        Using window = ProgramStart.StartMainWindow()
            Assert.True(Dialogs.Eventually(Function() window.picUpdateAvailable.Visible))
            Dialogs.CallPrivate(window, "picUpdateAvailable_Click1", window.picUpdateAvailable, EventArgs.Empty)
            Assert.Equal("http://127.0.0.1/download", OpenedAddress(opened))
            window.Close()
        End Using
    End Sub

    <Fact>
    Public Sub APackageWithoutAddressPointsToTheDownloadsPageAndAFeedThatIsNotXmlShowsNothing()
        Using withoutAddress As New PictureBox With {.Visible = False}, notXml As New PictureBox With {.Visible = False}
            solvotec.My.MySettings.Default.UpdateXmlLocation = Feed("")
            Dim fallback As New solvotec.ProgramUpdates(withoutAddress, Guid.Empty)
            Assert.True(Dialogs.Eventually(Function() withoutAddress.Visible))
            Assert.Equal("http://www.vendor.example/brilliance/downloads.aspx#solvotec", withoutAddress.Tag)
            Dim noFeed = Path.GetTempFileName()
            File.WriteAllText(noFeed, "no feed")
            solvotec.My.MySettings.Default.UpdateXmlLocation = noFeed
            Dim refused As New solvotec.ProgramUpdates(notXml, Guid.Empty)
            Dim worker = CType(GetType(solvotec.ProgramUpdates).GetField("_UpdateBackgroundWorker", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(refused), ComponentModel.BackgroundWorker)
            Assert.True(Dialogs.Eventually(Function() Not worker.IsBusy))
            System.Windows.Forms.Application.DoEvents()
            Assert.False(notXml.Visible)
            Assert.Empty(System.Windows.Forms.Application.OpenForms.OfType(Of Form)().Where(Function(f) f.Modal))
        End Using
    End Sub

    <Fact>
    Public Sub ResetLayoutBringsBackTheLayoutTheWindowOpenedWith()
        ProgramStart.Clean()
        Using window = ProgramStart.StartMainWindow()
            window.UltraDockManager.PaneFromControl(window.pnlPalettes).Close()
            window.UltraDockManager.PaneFromControl(window.pnlTextureProperties).Dock(Infragistics.Win.UltraWinDock.DockedSide.Top)
            Dialogs.CallPrivate(window, "btnResetLayout_Click", window.btnResetLayout, EventArgs.Empty)
            Assert.True(window.pnlPalettes.Visible)
            Assert.Equal(DockStyle.Bottom, window.pnlTextureProperties.Dock)
            window.Close()
        End Using
    End Sub

    <Fact>
    Public Sub TheServicesBannerChangesUnderTheMouseAndOpensTheServicesAddress()
        ProgramStart.Clean()
        Dim opened = ProgramStart.RecordingOpener()
        Using window = ProgramStart.StartMainWindow()
            Dim banner = window.picYourServicesCom
            Dim shown = Sub(name As String) Dialogs.CallPrivate(window, name, banner, EventArgs.Empty)
            Dim hovered = Function() CType(banner.Image, Bitmap).GetPixel(0, 0).ToArgb() <> Color.White.ToArgb()
            shown("picYourServicesCom_Click")
            Assert.Equal("http://www.vendor.example/services", OpenedAddress(opened))
            Assert.False(hovered())
            shown("picYourServicesCom_MouseEnter")
            Assert.True(hovered())
            shown("picYourServicesCom_MouseLeave")
            Assert.False(hovered())
            window.Close()
        End Using
    End Sub

    <Fact>
    Public Sub TheProjectShowsTheWaitFormWithItsDescriptionAndClosesIt()
        ProgramStart.Clean()
        Using window = ProgramStart.StartMainWindow()
            window.Project.ShowWaitForm("Reading Foto...")
            Dim waitForm = System.Windows.Forms.Application.OpenForms.OfType(Of solvotec.WaitForm)().Single()
            Assert.True(waitForm.Visible)
            Assert.Equal("Reading Foto...", CType(waitForm.Controls.Find("progressPanel1", True).Single(), DevExpress.XtraWaitForm.ProgressPanel).Description)
            window.Project.HideWaitForm()
            Assert.Empty(System.Windows.Forms.Application.OpenForms.OfType(Of solvotec.WaitForm)())
            window.Close()
        End Using
    End Sub

    ''' <summary>The address the desktop opener was given.</summary>
    Private Shared Function OpenedAddress(ByVal opened As String) As String
        Assert.True(Dialogs.Eventually(Function() File.Exists(opened)))
        Return File.ReadAllText(opened).Trim()
    End Function

    ''' <summary>An update feed in a file: one enabled package of this product in a newer version.</summary>
    Private Shared Function Feed(ByVal url As String) As String
        Dim file = Path.GetTempFileName()
        IO.File.WriteAllText(file, "<packages><package ID=""00000000-0000-0000-0000-000000000000""><enabled>Yes</enabled>" &
                             "<version><major>99</major><minor>0</minor><build>0</build><revision>0</revision></version>" & url & "</package></packages>")
        Return file
    End Function
End Class
