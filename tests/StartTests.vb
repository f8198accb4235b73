Imports System.Xml
Imports DRABELIO.Framework
Imports GC.MarketplaceResearchTool
Imports SeriousBit.Licensing

''' <summary>The start: licence check, registration, trial, configuration and the update check.</summary>
<Collection("Program")>
Public Class StartTests

    ''' <summary>
    ''' Reads one element under the Configuration root of the config file. A missing element makes
    ''' InnerText throw.
    ''' </summary>
    Private Shared Function ConfigValue(ByVal name As String) As String
        Dim doc As New XmlDocument()
        doc.Load(Utilities.CONFIG_PATH)
        Return doc.SelectSingleNode("/Configuration/" & name).InnerText
    End Function

    <Fact>
    Public Sub FirstStart_WritesTheConfigurationAndOpensTheRegisterDialog()
        ' With the app-data folder gone, this start must write a new configuration and open
        ' Register exactly once. StartMainForm answers that dialog by clicking Trial.
        Harness.FirstRun()
        Dim opened As Integer = Harness.RegisterOpened
        Harness.StartMainForm()

        Assert.Equal(opened + 1, Harness.RegisterOpened)
        ' A first configuration has empty keys, US checked and the other five markets unchecked.
        Assert.Equal("", ConfigValue("AMAZON_ACCESSKEY"))
        Assert.Equal("", ConfigValue("LICENSE_KEY"))
        Assert.Equal("True", ConfigValue("US_CHECKBOX"))
        Assert.Equal({"False", "False", "False", "False", "False"}, {"UK", "FR", "DE", "JP", "CA"}.Select(Function(m) ConfigValue(m & "_CHECKBOX")).ToArray())
    End Sub

    ''' <summary>Shows a Register dialog; answer runs while it is open and closes it at the end.</summary>
    Private Shared Function ShowRegister(ByVal answer As Action(Of Register)) As DialogResult
        Return Harness.Ui(Function()
                              ' The answer is stored before ShowDialog, and the harness timer runs
                              ' it once the dialog is visible. The Finally closes the dialog if
                              ' the answer did not, because otherwise the modal ShowDialog would
                              ' never return and Ui would block the test.
                              Harness.OnRegister = Sub(r)
                                                       Try
                                                           answer(r)
                                                       Finally
                                                           If r.Visible Then r.Close()
                                                       End Try
                                                   End Sub
                              Return New Register(New SerialsManager("a", "b")).ShowDialog()
                          End Function)
    End Function

    <Fact>
    Public Sub Register_ChecksTheFieldsAndRefusesAKey()
        Dim before As Integer = Harness.Messages.Count
        Dim silent As New List(Of Boolean)
        Dim userError As String = Nothing
        ' An empty name and then a malformed e-mail must each be refused without a message box.
        ' Only the third attempt, with both fields valid, reaches the key check and shows a
        ' message.
        ShowRegister(Sub(r)
                         r.rtxtUser.Text = ""
                         r.rtxtEmail.Text = "jane@example.com"
                         r.rtxtKey.Text = "ABCDEF-GHIJKL-MNOPQR-STUVWX-YZABC"
                         r.rbtnRegister.PerformClick()
                         silent.Add(Harness.Messages.Count = before)
                         r.rtxtUser.Text = "Jane"
                         r.rtxtEmail.Text = "not an e-mail"
                         r.rbtnRegister.PerformClick()
                         silent.Add(Harness.Messages.Count = before)
                         r.rtxtEmail.Text = "jane@example.com"
                         r.rbtnRegister.PerformClick()
                         r.rtxtUser.Text = ""
                         ' Moving focus into and then out of the emptied name box raises its
                         ' validation, which sets the error provider text that is read next.
                         r.rtxtUser.Focus()
                         r.rtxtEmail.Focus()
                         userError = r.errProvider.GetError(r.rtxtUser)
                     End Sub)

        Assert.Equal({True, True}, silent.ToArray())
        Assert.Equal("Key is invalid, please try again.", Harness.Messages.Last())
        Assert.Equal("Please enter your name.", userError)
    End Sub

    <Fact>
    Public Sub Trial_IsOfferedOnlyWhileItRunsAndOpensMainForm()
        ' With no trial running, the Trial button must be disabled.
        TimeBomb.StartForTest(Harness.TrialId, Nothing)
        Dim enabledWithout As Boolean = True
        ShowRegister(Sub(r) enabledWithout = r.rbtnTrial.Enabled)

        ' A trial started ten days ago shows "Trial(20)". Clicking it closes the dialog with OK
        ' and shows MainForm.
        TimeBomb.StartForTest(Harness.TrialId, DateTime.Today.AddDays(-10))
        Dim trialText As String = Nothing
        Dim result As DialogResult = ShowRegister(Sub(r)
                                                      trialText = r.rbtnTrial.Text
                                                      r.rbtnTrial.PerformClick()
                                                  End Sub)

        Assert.False(enabledWithout)
        Assert.Equal("Trial(20)", trialText)
        Assert.Equal(DialogResult.OK, result)
        Assert.True(Harness.Ui(Function() GC.MarketplaceResearchTool.My.MyProject.Forms.MainForm.Visible))
    End Sub

    <Fact>
    Public Sub Configuration_IsShownAtStartAndSavedOnChange()
        Harness.FirstRun()
        Directory.CreateDirectory(Utilities.APPDATA_PATH)
        File.WriteAllText(Utilities.CONFIG_PATH, "<Configuration><AMAZON_ACCESSKEY>AK</AMAZON_ACCESSKEY><AMAZON_SECRETKEY>SK</AMAZON_SECRETKEY><AMAZON_ASSOCIATEKEY>TAG</AMAZON_ASSOCIATEKEY><LICENSE_KEY></LICENSE_KEY>" &
                          "<US_CHECKBOX>False</US_CHECKBOX><UK_CHECKBOX>True</UK_CHECKBOX><CA_CHECKBOX>False</CA_CHECKBOX><DE_CHECKBOX>True</DE_CHECKBOX><JP_CHECKBOX>False</JP_CHECKBOX><FR_CHECKBOX>False</FR_CHECKBOX></Configuration>")
        Dim form As MainForm = Harness.StartMainForm()
        Dim shown As String() = Harness.Ui(Function() {form.rtxtAccessKey.Text, form.rtxtSecretKey.Text, form.rtxtAssociateKey.Text, form.chkAmazonUS.Checked.ToString, form.chkAmazonUK.Checked.ToString, form.chkAmazonDE.Checked.ToString})
        Assert.Equal({"AK", "SK", "TAG", "False", "True", "True"}, shown)
        ' Applying saved market boxes at start must not log a column-hiding error.
        Assert.DoesNotContain("Error while hiding columns", If(File.Exists(Utilities.LOG_FILE), File.ReadAllText(Utilities.LOG_FILE), ""))

        Harness.Ui(Sub()
                       ' Changing the access key must save the configuration at once. The star
                       ' rating box and its text set the form's private filter fields to 1 and
                       ' 4.5.
                       form.rtxtAccessKey.Text = "AK2"
                       form.rtxtStarRating.Text = "4.5"
                       form.chkStarRating.Checked = True
                   End Sub)
        Assert.Equal("AK2", ConfigValue("AMAZON_ACCESSKEY"))
        Assert.Equal(1, CInt(Harness.GetField(form, "iSellerStarRating")))
        Assert.Equal(4.5D, CDec(Harness.GetField(form, "iSellerStarRatingValue")))

        ' Clearing only the secret key in the file and starting again must leave the access key
        ' box empty too.
        File.WriteAllText(Utilities.CONFIG_PATH, File.ReadAllText(Utilities.CONFIG_PATH).Replace("<AMAZON_SECRETKEY>SK</AMAZON_SECRETKEY>", "<AMAZON_SECRETKEY></AMAZON_SECRETKEY>"))
        form = Harness.StartMainForm()
        Assert.Equal("", Harness.Ui(Function() form.rtxtAccessKey.Text))
    End Sub

    <Fact>
    Public Sub UpdateCheck_ShowsTheDownloadOfANewerVersionAndDownloadsIt()
        Dim form As MainForm = Harness.StartMainForm()
        Dim link As Object = Harness.Ui(Function() If(form.llblDownload.Visible, form.llblDownload.Tag, Nothing))
        Assert.Equal(Harness.ServicesUrl & "downloads/Installer.msi", link)

        Dim installer As String = Path.GetTempPath() & "Installer.msi"
        ' Deleting the file first means its existence afterwards proves the click downloaded it.
        File.Delete(installer)
        Try
            Harness.Ui(Sub() Harness.CallPrivate(form, "llblDownload_LinkClicked", form.llblDownload, New LinkLabelLinkClickedEventArgs(Nothing)))
        Catch ex As ComponentModel.Win32Exception
            ' Mono here cannot hand the installer to the system once it is downloaded.
        End Try
        Assert.True(File.Exists(installer))
    End Sub

    <Fact>
    Public Sub UpdateCheck_HidesTheDownloadWhenTheVersionIsCurrent()
        ' The generated settings of the Proxy assembly are reached by reflection so the licensing
        ' service address can be changed for this test only.
        Dim settings As Configuration.ApplicationSettingsBase = CType(Type.GetType("Proxy.My.MySettings, Proxy").GetProperty("Default").GetValue(Nothing), Configuration.ApplicationSettingsBase)
        Dim services As Process = Harness.StartServices(8766, "0.0.0.1")
        settings("Proxy_com_evvavio_licensing_Service") = "http://127.0.0.1:8766/Licensing/Service.asmx"
        Try
            Dim form As MainForm = Harness.StartMainForm()
            Assert.False(Harness.Ui(Function() form.llblDownload.Visible))
        Finally
            ' Restores the shared services address and stops the extra process, so later tests see
            ' the usual update check.
            settings("Proxy_com_evvavio_licensing_Service") = Harness.ServicesUrl & "Licensing/Service.asmx"
            services.Kill()
        End Try
    End Sub

End Class
