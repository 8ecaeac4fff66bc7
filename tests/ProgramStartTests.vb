''' <summary>
''' B1 start and B2 close, on the test host's own HOME.
''' </summary>
Public Class ProgramStartTests

    <Fact>
    Public Sub FirstStartCreatesTheFoldersAndOpensTheLastUsedProject()
        ProgramStart.Clean()
        Using window = ProgramStart.StartMainWindow()
            Dim documents = solvotec.ApplicationFolders.MyDocumentsApplication
            Assert.StartsWith(Environment.GetEnvironmentVariable("HOME"), documents)
            For Each folder In {documents, Path.Combine(documents, "Projects"), Path.Combine(documents, "ImageLibrary"), Path.Combine(documents, "Templates")}
                Assert.True(Directory.Exists(folder), folder)
            Next
            Assert.True(File.Exists(Path.Combine(solvotec.ApplicationFolders.ProgramDataFolder, "solvotec.isl")))
            Dim lastUsed = Path.Combine(documents, "Last_used_project")
            Assert.True(File.Exists(lastUsed))
            Assert.Equal(lastUsed, window.Project.ProjectFileName)
            Assert.Equal(20, window.pnlObjectThumbs.ClientArea.Controls.Count)
            Assert.Equal("picObjectThumb7", window.picObjectThumb7.Name)
            ' Unlicensed: the project panels stay closed.
            System.Windows.Forms.Application.RaiseIdle(EventArgs.Empty)
            Assert.False(window.pnlFoto.Enabled)
            window.Close()
        End Using
    End Sub

    <Fact>
    Public Sub LicensedStartOpensTheProjectPanelsAndCloseSavesTheSettings()
        ProgramStart.Clean()
        ProgramStart.License(True)
        Try
            Using window = ProgramStart.StartMainWindow()
                System.Windows.Forms.Application.RaiseIdle(EventArgs.Empty)
                Assert.True(window.pnlFoto.Enabled)
                Assert.True(window.pnlTextures.Enabled)
                Assert.True(window.btnEdit.Enabled)
                window.Close()
            End Using
            Dim settings = Path.Combine(Environment.GetEnvironmentVariable("HOME"), ".local", "share")
            Assert.NotEmpty(Directory.GetFiles(settings, "user.config", SearchOption.AllDirectories))
            Assert.False(solvotec.My.Settings.FirstStart)
        Finally
            ProgramStart.License(False)
        End Try
    End Sub

    <Fact>
    Public Sub LicenceAgreementIsShownUntilAgreedAndTheStartGoesOnEitherWay()
        ProgramStart.Clean()
        For Each agree In {False, True}
            Dim shown = False
            Dialogs.WhenShown(Of solvotec.Licenses)(Sub(eula)
                                                        shown = True
                                                        Dialogs.CallPrivate(eula, If(agree, "btnAgree_Click", "btnDisagree_Click"), If(agree, eula.btnAgree, eula.btnDisagree), EventArgs.Empty)
                                                    End Sub)
            Using window = ProgramStart.StartMainWindow(False)
                Assert.True(shown)
                Assert.NotNull(window.Project)
                Assert.Equal(agree, solvotec.My.MySettings.Default.LicenseAgree)
                window.Close()
            End Using
        Next
    End Sub
End Class
