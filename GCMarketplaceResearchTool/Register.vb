' Gates access to the main form behind either a trial or a registered key. On load it hides
' MainForm and enables the trial button only while the TimeBomb has started and not expired.
' Registering first checks the serial with a local SerialsManager, then asks a remote licensing
' service to register it for this computer name. Only after the service agrees is the key written
' to the config file. The trial and register paths both set DialogResult OK, show MainForm and
' close the form, while Cancel ends the process.
Imports SeriousBit.Licensing
Imports DRABELIO.Framework.Utilities
Public Class Register

    Private ReadOnly sbManager As SerialsManager
    Dim bomb As TimeBomb = New TimeBomb(30, New Guid("{bf78b02e-e41a-4772-b666-d3de219314b2}"))
    Public Sub New(sbManager As SerialsManager)
        InitializeComponent()
        Me.sbManager = sbManager

    End Sub

    Private Sub Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Any failing statement is skipped and the next one runs, so a failure in the version
        ' lookup just leaves the label unchanged.
        On Error Resume Next
        MainForm.Hide()
        rtxtUser.Focus()
        ' Update runs before IsStarted, IsExpired and DaysLeft are read below.
        bomb.Update()

        ' A trial that has not started, or has expired, disables the button; otherwise it is
        ' enabled and labelled, for example "Trial(12)" when DaysLeft is 12.
        If bomb.IsStarted Then
            If bomb.IsExpired Then
                rbtnTrial.Enabled = False
            Else
                rbtnTrial.Enabled = True
                rbtnTrial.Text = "Trial(" & bomb.DaysLeft & ")"
            End If
        Else
            rbtnTrial.Enabled = False
        End If
        Dim FVI As System.Diagnostics.FileVersionInfo
        FVI = System.Diagnostics.FileVersionInfo.GetVersionInfo(Application.ExecutablePath)
        ' The label shows the product name from the version resource without its first 22
        ' characters.
        rlblVersion.Text = FVI.ProductName.Substring(22)
    End Sub

    Private Sub rbtnTrial_Click(sender As Object, e As EventArgs) Handles rbtnTrial.Click
        WriteLog("Thank you for using GC - Marketplace Research Tool trial version." & vbNewLine & vbNewLine & "Trial period is will last another " & bomb.DaysLeft & " days." & vbNewLine & vbNewLine & "We hope you like this program. if you have any questions or want to suggest enhancements please call us at (555) 010 0199 or e-mail us at info@vendor.example.", True, True, Nothing)
        Me.DialogResult = DialogResult.OK
        MainForm.Show()
        Me.Close()
    End Sub

    Private Sub rbtnRegister_Click(sender As Object, e As EventArgs) Handles rbtnRegister.Click
        ' Returns silently unless the email matches the mask's regex and is non-blank, and the
        ' name and key are non-blank.
        If Not (DirectCast(rtxtEmail.MaskedEditBoxElement.Provider, Telerik.WinControls.UI.RegexMaskTextBoxProvider).IsValid And Not rtxtEmail.Text.Trim = "") Or rtxtUser.Text.Trim = "" Or rtxtKey.Text.Trim = "" Or rtxtEmail.Text.Trim = "" Then
            Return
        End If

        Dim privateKey = "YOUR-PRIVATE-KEY"
        Dim publicKey = "Jane Sample"
        Dim mng = New SerialsManager(publicKey, privateKey)
        mng.PublicKey = "WTJN7YTU47USBGZPAYG25NBKEDLFSM9GP34NSDUNASCT58Q"

        Try
            ' Only a key the local manager accepts reaches the web service, which returns True
            ' once it registers the key.
            If mng.IsValid(rtxtKey.Text) Then
                Dim registeredProduct As Boolean = False
                Dim subscriptionType As String = "GCProductRegister"
                Dim subscriptionPassword As String = "YOUR_SUBSCRIPTION_PASSWORD"
                Dim registerService As New Proxy.com.evvavio.licensing.Service
                registeredProduct = registerService.RegisterProduct(rtxtUser.Text, "", rtxtKey.Text, rtxtEmail.Text, subscriptionType, subscriptionPassword, 52, My.Computer.Name)

                If registeredProduct = True Then
                    ' The config must already contain /Configuration/LICENSE_KEY; if it is absent,
                    ' node is Nothing and the assignment throws into the Catch below.
                    xmlDoc.Load(CONFIG_PATH)
                    Dim node = xmlDoc.SelectSingleNode("/Configuration/LICENSE_KEY")
                    node.InnerText = rtxtKey.Text
                    xmlDoc.Save(CONFIG_PATH)
                    WriteLog("Thank you for purchasing Marketplace Research Tool.", True, True, Nothing)
                    Me.DialogResult = DialogResult.OK
                    MainForm.Show()
                    Me.Close()
                Else
                    WriteLog("Either the product key you entered is invalid or the application has already been registered on another computer. Please e-mail us at info@vendor.example or call us at (555) 010 0199.", True, True, Nothing)
                End If


            Else
                WriteLog("Key is invalid, please try again.", True, True, Nothing)
            End If
        Catch ex As Exception
            WriteLog("Error while registering. Error was", True, True, ex)
        End Try


    End Sub

    Private Sub rbtnCancel_Click(sender As Object, e As EventArgs) Handles rbtnCancel.Click
        End
    End Sub

    Private Sub rtxtUser_LostFocus(sender As Object, e As EventArgs) Handles rtxtUser.LostFocus
        If rtxtUser.Text.Trim = "" Then
            errProvider.SetError(rtxtUser, "Please enter your name.")
        Else
            ' Clear removes the error from every control, so filling one field also clears icons
            ' shown on the others.
            errProvider.Clear()
        End If
    End Sub

    Private Sub rtxtEmail_LostFocus(sender As Object, e As EventArgs) Handles rtxtEmail.LostFocus
        If rtxtEmail.Text.Trim = "" Then
            errProvider.SetError(rtxtEmail, "Please enter your email.")
        Else
            errProvider.Clear()
        End If
    End Sub

    Private Sub rtxtKey_LostFocus(sender As Object, e As EventArgs) Handles rtxtKey.LostFocus
        ' Only the exact untouched mask pattern counts as empty, so a partly filled key clears the
        ' error.
        If rtxtKey.Text.Equals("______-______-______-______-_____") Then
            errProvider.SetError(rtxtKey, "Please enter the registration code.")
        Else
            errProvider.Clear()
        End If
    End Sub

End Class
