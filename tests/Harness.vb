Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Threading
Imports Microsoft.Win32

' Forms and the registry are shared by all tests: run them one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Shared test helpers. Every test body runs on one UI thread (My.Forms default instances are per
''' thread, and replies come back to it through Invoke), against the install folder, the API
''' stand-in and the stand-ins' state folder that tests/run.sh prepares.
''' </summary>
Friend Module Harness
    Public ReadOnly Root As String = Environment.GetEnvironmentVariable("BRITEVAN_ROOT")
    Public ReadOnly Api As String = "http://127.0.0.1:" & Environment.GetEnvironmentVariable("BRITEVAN_PORT") & "/"
    Public ReadOnly State As String = Environment.GetEnvironmentVariable("BRITEVAN_STUB_STATE")
    Public Const Cfg As String = "HKEY_CURRENT_USER\Software\BriteVan\config"
    Private ReadOnly Work As New BlockingCollection(Of Action)
    Private UiThread As Thread

    Public ReadOnly Property F As BriteVan.My.MyProject.MyForms
        Get
            Return BriteVan.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>Runs body on the UI thread, which pumps messages while idle.</summary>
    Public Sub UI(body As Action)
        If UiThread Is Nothing Then
            ' Under the xunit runner the program's settings would come from the runner's config: they
            ' are copied from this test assembly's config file.
            Dim c = Configuration.ConfigurationManager.OpenExeConfiguration(GetType(Harness).Assembly.Location)
            For Each s As Configuration.SettingElement In CType(c.GetSection("applicationSettings/BriteVan.My.MySettings"), Configuration.ClientSettingsSection).Settings
                BriteVan.My.Settings(s.Name) = s.Value.ValueXml.InnerText
            Next
            UiThread = New Thread(Sub()
                                      ' As under Application.Run: async completions come back to this thread.
                                      SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
                                      Dim t As New Windows.Forms.Timer With {.Interval = 200, .Enabled = True}
                                      AddHandler t.Tick, Sub() Dialogs()
                                      Do
                                          Dim a As Action = Nothing
                                          If Work.TryTake(a, 10) Then a() Else Application.DoEvents()
                                      Loop
                                  End Sub) With {.IsBackground = True}
            UiThread.SetApartmentState(ApartmentState.STA)
            UiThread.Start()
        End If
        Dim err As Exception = Nothing, done As New ManualResetEventSlim
        Work.Add(Sub()
                     Try
                         Fresh()
                         body()
                         Assert.Empty(Unexpected)
                     Catch ex As Exception
                         err = ex
                     End Try
                     done.Set()
                 End Sub)
        If Not done.Wait(180000) Then Throw New TimeoutException("UI thread stuck")
        If err IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(err).Throw()
    End Sub

    ''' <summary>Empty registry, no forms, no module state, empty stand-in state.</summary>
    Private Sub Fresh()
        Unexpected.Clear()
        For Each fm As Form In Application.OpenForms.Cast(Of Form).ToList()
            If TypeOf fm Is Form_Main Then CType(fm, Form_Main).AskClose = False
            fm.Hide()
        Next
        F.Form_Error = Nothing
        F.Form_Login = Nothing
        F.Form_Main = Nothing
        AllList.FrmSystray = Nothing
        AllList.Selectedsvr = New AllList.SelectedSvr_Str With {.OriginID = -1}
        AllList.Favoris = New List(Of AllList.Favoris_str)
        AllList.MustUpdated = False
        Accountvar.Account = Nothing
        Registry.CurrentUser.DeleteSubKeyTree("Software\BriteVan", False)
        If IO.Directory.Exists(State) Then IO.Directory.Delete(State, True)
        IO.Directory.CreateDirectory(State)
    End Sub

    ''' <summary>Pumps messages until cond holds; fails after seconds.</summary>
    Public Sub Pump(cond As Func(Of Boolean), Optional seconds As Integer = 20, Optional what As String = "condition")
        Dim sw = Stopwatch.StartNew()
        Do Until cond()
            If sw.Elapsed.TotalSeconds > seconds Then Throw New TimeoutException("waited for " & what)
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>Pumps messages for a while, for checks that nothing happens.</summary>
    Public Sub Idle(ms As Integer)
        Dim sw = Stopwatch.StartNew()
        Do While sw.ElapsedMilliseconds < ms
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
    End Sub

    Private Answer As DialogResult, AnswerFile As String, Said As List(Of String)
    Private ReadOnly Handled As New HashSet(Of Form), Unexpected As New List(Of String)

    ''' <summary>
    ''' Runs act while answering each modal window it opens: a file dialog gets file (Open/Save), a
    ''' message box its button named answer (else it is closed). Returns each message box's text.
    ''' </summary>
    Public Function Modal(act As Action, Optional answer As DialogResult = DialogResult.OK, Optional file As String = Nothing) As List(Of String)
        Harness.Answer = answer
        AnswerFile = file
        Said = New List(Of String)
        Try
            act()
            Return Said
        Finally
            Said = Nothing
        End Try
    End Function

    ''' <summary>Answers (within Modal) or closes and records (outside it) each new modal window.</summary>
    Private Sub Dialogs()
        For Each fm In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal AndAlso x.Visible AndAlso Not Handled.Contains(x)).ToList()
            Handled.Add(fm)
            Dim owner = Field(fm, "owner"), text = CStr(Field(fm, "msgbox_text"))
            If Said Is Nothing Then
                Unexpected.Add(If(text, fm.Text))
                If Not Press(fm, "No") Then fm.Close()
            ElseIf owner IsNot Nothing Then
                CType(Field(owner, "fileNameComboBox"), ComboBox).Text = AnswerFile
                CType(Field(owner, "openSaveButton"), Button).PerformClick()
            Else
                Said.Add(text)
                If Not Press(fm, Answer.ToString()) Then fm.Close()
            End If
        Next
    End Sub

    ''' <summary>Clicks a message box's button by its text (a confirmation closed unanswered ends the program).</summary>
    Private Function Press(box As Form, button As String) As Boolean
        Dim b = If(TryCast(Field(box, "buttons"), Button()), New Button() {}).FirstOrDefault(Function(x) x IsNot Nothing AndAlso x.Text = button)
        b?.PerformClick()
        Return b IsNot Nothing
    End Function

    ''' <summary>A private field of o or of its base types.</summary>
    Public Function Field(o As Object, name As String) As Object
        Dim ty = o.GetType()
        Do While ty IsNot Nothing
            Dim fi = ty.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
            If fi IsNot Nothing Then Return fi.GetValue(o)
            ty = ty.BaseType
        Loop
        Return Nothing
    End Function

    ''' <summary>Calls a private method of o.</summary>
    Public Function CallPrivate(o As Object, name As String, ParamArray args As Object()) As Object
        Return o.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(o, args)
    End Function

    ''' <summary>A user's click on any control (raises its Click the way a mouse click does).</summary>
    Public Sub Click(c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c, {EventArgs.Empty})
    End Sub

    Public Function Http(path As String) As String
        Using wc As New Net.WebClient
            Return wc.DownloadString(Api & path)
        End Using
    End Function

    Public Function Reg(name As String) As String
        Return CStr(Registry.GetValue(Cfg, name, Nothing))
    End Function

    ''' <summary>A stand-in's state file, "" when absent.</summary>
    Public Function Stub(name As String) As String
        Dim p = IO.Path.Combine(State, name)
        Return If(IO.File.Exists(p), IO.File.ReadAllText(p), "")
    End Function

    ''' <summary>Shows the login window (first run unless the registry was filled).</summary>
    Public Function ShowLogin() As Form_Login
        Dim l = F.Form_Login
        l.Show()
        Application.DoEvents()
        Return l
    End Function

    ''' <summary>
    ''' Logs user in through the login window (the stand-in marks the account paid first) and waits
    ''' for the main window's lists; its AppPath is the laid-out install folder.
    ''' </summary>
    Public Function LogIn(Optional user As String = "demo", Optional pass As String = "demo1234") As Form_Main
        Http("test/paid?username=" & user)
        Dim m = F.Form_Main
        ' The program's own folder: what Form_Main_Load takes from where BriteVan.exe runs.
        AddHandler m.Load, Sub() m.AppPath = Root & "\"
        Dim l = ShowLogin()
        l.txtlogin.Text = user
        l.txtpass.Text = pass
        l.btnconnect.PerformClick()
        Pump(Function() m.Visible AndAlso m.pnldetails.Controls.Count > 0 AndAlso m.pnldetails.Enabled, 30, "main window")
        Return m
    End Function

    ''' <summary>The error window's title once it is shown.</summary>
    Public Function ErrorShown() As String
        Pump(Function() F.Form_Error.Visible AndAlso F.Form_Error.lbl_title.Text <> "", 20, "error window")
        Return F.Form_Error.lbl_title.Text
    End Function
End Module
