Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program once on its own UI thread, as a user does: the licence dialog is accepted
''' with its own button and the welcome dialog starts a new project. Tests run their bodies on that
''' thread, where the program's default form instances live.
''' </summary>
Friend Module ProgramHost
    Public ReadOnly Root As String = FindRoot()
    Public ReadOnly WorkDir As String = Path.Combine(Root, "stubs", "iradina", "bin")
    Private MainForm As Form

    ''' <summary>The program's default form instances (valid on the UI thread).</summary>
    Public ReadOnly Property Forms As WindowsApplication1.My.MyProject.MyForms
        Get
            Return WindowsApplication1.My.MyProject.Forms
        End Get
    End Property
    Private ReadOnly Started As New ManualResetEvent(False)

    Private Function FindRoot() As String
        Dim d As String = Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location)
        Do Until File.Exists(Path.Combine(d, "README.md"))
            d = Path.GetDirectoryName(d.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Return d
    End Function

    ''' <summary>Runs the action on the program's UI thread and returns its result.</summary>
    Public Function OnUI(Of T)(ByVal action As Func(Of T)) As T
        Start()
        Try
            Return MainForm.Invoke(action)
        Finally
            DialogAnswers.Clear() ' an answer whose box never came is not left for the next test
        End Try
    End Function

    Public Sub OnUI(ByVal action As Action)
        OnUI(Function()
                 action()
                 Return True
             End Function)
    End Sub

    Private Sub Start()
        SyncLock Started
            If MainForm IsNot Nothing Then Return
            ' Settings point at the simulator stand-in; the licence is not yet accepted.
            If GetSetting("iraUI", "Settings", "LicenseAccepted", "") <> "" Then DeleteSetting("iraUI", "Settings", "LicenseAccepted")
            Dim programDir As String = Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location)
            SaveSetting("iraUI", "Settings", "iradinaWorkingDirectory", WorkDir)
            SaveSetting("iraUI", "Settings", "MaterialDataBaseFileName", Path.Combine(programDir, "MatDB.in"))
            Directory.SetCurrentDirectory(programDir)
            Dim t As New Thread(AddressOf RunProgram)
            t.SetApartmentState(ApartmentState.STA)
            t.IsBackground = True
            t.Start()
            AddHandler AppDomain.CurrentDomain.ProcessExit, AddressOf EndProcess
            Started.WaitOne()
        End SyncLock
    End Sub

    Private Declare Sub ExitNow Lib "libc" Alias "_exit" (ByVal status As Integer)

    ''' <summary>Ends the process with xunit's exit code once it has reported. Left to Mono's shutdown,
    ''' the program's forms are finalized on another thread, where a dialog's owner is laid out after
    ''' its images are gone and the failure changes the exit code.</summary>
    Private Sub EndProcess(ByVal sender As Object, ByVal e As EventArgs)
        Console.Out.Flush()
        ExitNow(Environment.ExitCode)
    End Sub

    Private Sub RunProgram()
        Dim clicker As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler clicker.Tick, AddressOf AnswerDialogs
        clicker.Start()
        Dim f As frmMain = Forms.frmMain
        AddHandler f.Shown, Sub() Started.Set()
        MainForm = f
        Application.Run(f)
    End Sub

    ''' <summary>The run options of a new project, which a project opened by another test may
    ''' have changed: state monitored, generated command line, single energy, standard geometry,
    ''' no dynamic mode.</summary>
    Public Sub PlainRunOptions()
        Forms.frmRunIradina.chkRunningStatus.Checked = True
        Forms.frmRunIradina.chkManualCMDLine.Checked = False
        Forms.frmRunIradina.chkWaitToFinish.Checked = False
        Forms.frmRunIradina.chkPauseFinish.Checked = False
        Forms.frmIonBeam.chkMultipleEnergies.Checked = False
        Forms.frmSimPars.chkUseDynamic.Checked = False
        class_special_geometries.SpecialGeometryObject(SpecialGeometries.Standard).TabPageEnterHandler(Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>What a user answers: agree to the licence, start a new project, OK to boxes.</summary>
    Public DialogAnswers As New Queue(Of DialogResult)

    Private Sub AnswerDialogs(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            If Not f.Visible OrElse Not f.Modal Then Continue For
            If TypeOf f Is frmFirstStart Then
                CType(f, frmFirstStart).cmdOK.PerformClick()
            ElseIf TypeOf f Is frmWelcome Then
                CType(f, frmWelcome).cmdStartNew.PerformClick()
            ElseIf DialogAnswers.Count > 0 Then
                ' The queued answer, else (message and input boxes) the default button.
                f.DialogResult = DialogAnswers.Dequeue()
            ElseIf f.GetType.Assembly IsNot GetType(frmMain).Assembly AndAlso f.AcceptButton IsNot Nothing Then
                f.AcceptButton.PerformClick()
            End If
        Next
    End Sub
End Module
