Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports DRABELIO.Framework
Imports GC.MarketplaceResearchTool

''' <summary>
''' Runs the program's forms on one WinForms thread for the whole test run, as the program does;
''' answers the message boxes and the registration dialog that the program opens; starts MainForm
''' behind the licence check through a trial; and reaches the forms' private members.
''' </summary>
Public NotInheritable Class Harness

    ''' <summary>The trial that Register's TimeBomb reads.</summary>
    Public Shared ReadOnly TrialId As New Guid("{bf78b02e-e41a-4772-b666-d3de219314b2}")
    ''' <summary>Access key and secret that tests/run.sh starts the stand-in services with.</summary>
    Public Const AccessKey As String = "TESTACCESSKEY"
    Public Const SecretKey As String = "TESTSECRETKEY"
    Public Const ServicesUrl As String = "http://127.0.0.1:8765/"

    ''' <summary>Every message box text the program showed, in order.</summary>
    Public Shared ReadOnly Messages As New List(Of String)
    ''' <summary>Run once on the UI thread when the registration dialog is next open.</summary>
    Public Shared OnRegister As Action(Of Register)
    ''' <summary>How many times a registration dialog was answered.</summary>
    Public Shared RegisterOpened As Integer

    Private Shared uiControlValue As Control
    Private Shared ReadOnly answered As New HashSet(Of Form)

    ''' <summary>Starts the UI thread once, with a timer that answers the dialogs.</summary>
    Private Shared Function UiControl() As Control
        SyncLock answered
            If uiControlValue Is Nothing Then
                Dim ready As New ManualResetEvent(False)
                Dim created As Control = Nothing
                Dim uiThread As New Thread(Sub()
                                               created = New Control()
                                               Dim handle As IntPtr = created.Handle
                                               Dim timer As New System.Windows.Forms.Timer With {.Interval = 100}
                                               AddHandler timer.Tick, AddressOf AnswerDialogs
                                               timer.Start()
                                               ready.Set()
                                               Application.Run()
                                           End Sub)
                uiThread.SetApartmentState(ApartmentState.STA)
                uiThread.IsBackground = True
                uiThread.Start()
                ready.WaitOne()
                uiControlValue = created
            End If
            Return uiControlValue
        End SyncLock
    End Function

    Public Shared Function Ui(Of T)(ByVal work As Func(Of T)) As T
        Try
            Return CType(UiControl().Invoke(work), T)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    Public Shared Sub Ui(ByVal work As Action)
        Ui(Function()
               work()
               Return True
           End Function)
    End Sub

    ''' <summary>Closes each open message box after noting its text, and answers the registration dialog.</summary>
    Private Shared Sub AnswerDialogs(ByVal sender As Object, ByVal e As EventArgs)
        For Each openForm As Form In Application.OpenForms.Cast(Of Form).ToList()
            Dim box As Telerik.WinControls.RadMessageBoxForm = TryCast(openForm, Telerik.WinControls.RadMessageBoxForm)
            If box IsNot Nothing AndAlso box.Visible AndAlso answered.Add(box) Then
                SyncLock Messages
                    Messages.Add(box.MessageText)
                End SyncLock
                box.BeginInvoke(New MethodInvoker(AddressOf box.Close))
            End If
            Dim registerForm As Register = TryCast(openForm, Register)
            If registerForm IsNot Nothing AndAlso registerForm.Visible AndAlso OnRegister IsNot Nothing Then
                Dim answer As Action(Of Register) = OnRegister
                OnRegister = Nothing
                RegisterOpened += 1
                registerForm.BeginInvoke(New MethodInvoker(Sub() answer(registerForm)))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shows a new default MainForm, as the program starts it, and passes the licence check
    ''' through a trial started here.
    ''' </summary>
    Public Shared Function StartMainForm() As MainForm
        SeriousBit.Licensing.TimeBomb.StartForTest(TrialId, DateTime.Today)
        Return Ui(Function()
                      Dim forms = GC.MarketplaceResearchTool.My.MyProject.Forms
                      If forms.MainForm.Visible Then forms.MainForm.Close()
                      forms.MainForm.Dispose()
                      OnRegister = Sub(r) r.rbtnTrial.PerformClick()
                      forms.MainForm.Show()
                      Return forms.MainForm
                  End Function)
    End Function

    ''' <summary>Removes config.xml, the grid layout and the log, so the next start is a first run.</summary>
    Public Shared Sub FirstRun()
        If Directory.Exists(Utilities.APPDATA_PATH) Then Directory.Delete(Utilities.APPDATA_PATH, True)
    End Sub

    Public Shared Function CallPrivate(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Try
            Return target.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(target, args)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    Public Shared Function GetField(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(target)
    End Function

    Public Shared Sub SetField(ByVal target As Object, ByVal name As String, ByVal value As Object)
        target.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(target, value)
    End Sub

    ''' <summary>Waits until the condition holds, asking it on the UI thread.</summary>
    Public Shared Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 60) As Boolean
        Dim until As DateTime = DateTime.Now.AddSeconds(seconds)
        Do
            If Ui(condition) Then Return True
            Thread.Sleep(200)
        Loop While DateTime.Now < until
        Return False
    End Function

    ''' <summary>Starts another instance of the stand-in services on a port of its own.</summary>
    Public Shared Function StartServices(ByVal port As Integer, ByVal version As String) As Process
        Dim program As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/Services/bin/Debug/net10.0/StandInServices.dll"))
        Dim info As New ProcessStartInfo("dotnet", String.Format("""{0}"" --port {1} --access-key {2} --secret {3} --version {4} --store ""{5}""", program, port, AccessKey, SecretKey, version, Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".xml")))
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        Dim services As Process = Process.Start(info)
        Do Until services.StandardOutput.ReadLine().StartsWith("listening")
        Loop
        Return services
    End Function

    ''' <summary>Imports the codes as the Import button does, typed by the given radio button.</summary>
    Public Shared Sub Import(ByVal form As MainForm, ByVal type As Telerik.WinControls.UI.RadRadioButtonElement, ByVal ParamArray codes() As String)
        Dim path As String = CodesFile(codes)
        Ui(Sub()
                       type.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On
                       CallPrivate(form, "ImportTextFile", path)
                       form.itemsGrid.DataSource = GetField(form, "listMasterItems")
                   End Sub)
    End Sub

    ''' <summary>Writes a text file of codes, one line each, and returns its path.</summary>
    Public Shared Function CodesFile(ByVal ParamArray lines() As String) As String
        Dim path As String = IO.Path.GetTempFileName()
        File.WriteAllLines(path, lines)
        Return path
    End Function

End Class
