Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program once through its own modGlobal.Main on a UI thread, against a test database
''' (DASHBOARD_TEST_DB, default dashboard_test) that Main creates from sqldump.sql. Dialogs are
''' answered by Answer (default: Yes/OK) while a test does not take them itself.
''' </summary>
Public Class AppFixture
    Implements IDisposable

    ''' <summary>
    ''' Read once when the type is first used. Every test shares this name, and DeviceTests builds
    ''' its per-device database names from it by appending a suffix such as "_ms".
    ''' </summary>
    Public Shared ReadOnly DbName As String = If(Environment.GetEnvironmentVariable("DASHBOARD_TEST_DB"), "dashboard_test")
    ''' <summary>
    ''' Set by the constructor to a temp folder named after the process id. It is Nothing until the
    ''' fixture has been built, and tests build their file paths under it.
    ''' </summary>
    Public Shared WorkDir As String
    ''' <summary>
    ''' The timer calls this for each visible modal dialog. A test may replace it to take dialogs
    ''' itself, or set it to Nothing to leave them open. Dispose puts AnswerYes back.
    ''' </summary>
    Public Shared Answer As Func(Of Form, Boolean) = AddressOf AnswerYes
    ''' <summary>
    ''' Holds the label texts and caption of each dialog that Answer reports as handled. It keeps
    ''' growing across tests, so a test that checks it must clear it first.
    ''' </summary>
    Public Shared Dialogs As New List(Of String)
    Private ReadOnly uiThread As Thread

    Public Sub New()
        ' Putting the process id in the folder name keeps simultaneous runs apart. The current
        ' directory is moved there so that relative paths, such as the rewritten sqldump.sql,
        ' resolve inside it.
        WorkDir = IO.Path.Combine(IO.Path.GetTempPath(), "dashtest_" & Process.GetCurrentProcess().Id.ToString)
        IO.Directory.CreateDirectory(WorkDir)
        Environment.CurrentDirectory = WorkDir
        Dim bin As String = IO.Path.GetDirectoryName(GetType(FormMain).Assembly.Location)
        Dim dump As String = IO.File.ReadAllText(IO.Path.Combine(bin, "sqldump.sql"))
        ' Only the database name after CREATE DATABASE IF NOT EXISTS and after USE is rewritten,
        ' and $1 keeps the keyword. For example, "USE dashboard;" becomes "USE dashboard_test;".
        ' The \b leaves a name like "dashboard_x" alone, because the underscore is a word
        ' character.
        dump = Text.RegularExpressions.Regex.Replace(dump, "(CREATE DATABASE IF NOT EXISTS|USE) dashboard\b", "$1 " & DbName)
        IO.File.WriteAllText(IO.Path.Combine(WorkDir, "sqldump.sql"), dump)
        Dim inidir As String = IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, "CQmas")
        IO.Directory.CreateDirectory(inidir)
        Dim ini As String = IO.File.ReadAllText(IO.Path.Combine(bin, "dashboard.ini")).Replace("Database=dashboard", "Database=" & DbName)
        IO.File.WriteAllText(IO.Path.Combine(inidir, "dashboard.ini"), ini)
        ' Drops the test database on a connection with no database selected, so that Main
        ' recreates it from the dump with nothing left over.
        Using c As New MySqlConnector.MySqlConnection("server=localhost;uid=dashboard;pwd=dashboard;SSLMode=None")
            c.Open()
            Call New MySqlConnector.MySqlCommand("DROP DATABASE IF EXISTS " & DbName, c).ExecuteNonQuery()
        End Using

        ' The timer is created on this thread before Main starts. Its ticks therefore run in
        ' Main's message loop, and they also run inside a modal dialog's loop, which is how
        ' dialogs opened during startup get answered.
        uiThread = New Thread(Sub()
                                  Dim t As New System.Windows.Forms.Timer With {.Interval = 300}
                                  AddHandler t.Tick, AddressOf AnswerDialogs
                                  t.Start()
                                  modGlobal.Main(New String() {})
                              End Sub)
        ' WinForms needs an STA thread. A background thread cannot keep the test process alive if
        ' the form never closes.
        uiThread.SetApartmentState(ApartmentState.STA)
        uiThread.IsBackground = True
        uiThread.Start()
        ' Waits up to 90 seconds for the main form to be shown in the Toolbox view. A timeout is
        ' not an error; the tests simply go ahead.
        Dim until As Date = Now.AddSeconds(90)
        While Now < until AndAlso Not (frmStartup IsNot Nothing AndAlso frmStartup.IsHandleCreated AndAlso frmStartup.Visible AndAlso ViewState = MainFormView.Toolbox)
            Thread.Sleep(200)
        End While
        Thread.Sleep(500)
    End Sub

    ''' <summary>Runs action on the program's UI thread.</summary>
    Public Shared Sub Ui(action As Action)
        ' Invoke blocks the test thread until the action has finished on the UI thread, and an
        ' exception thrown by the action surfaces in the caller. It needs frmStartup's handle to
        ' exist.
        frmStartup.Invoke(action)
    End Sub

    ''' <summary>Raises a control's Click as a user's click does.</summary>
    Public Shared Sub Click(ctrl As Control)
        ' OnClick is protected, so it is reached through reflection. This raises the Click
        ' handlers of labels and panels, which have no PerformClick, without any mouse or focus
        ' events.
        Ui(Sub() GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ctrl, New Object() {EventArgs.Empty}))
    End Sub

    Private Shared Sub AnswerDialogs(sender As Object, e As EventArgs)
        ' Works on a snapshot because answering a dialog closes it and changes OpenForms while the
        ' loop runs.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            If f IsNot frmStartup AndAlso f.Visible AndAlso f.Modal AndAlso Answer IsNot Nothing Then
                ' The texts are gathered before Answer runs, since clicking the button closes the
                ' dialog.
                Dim texts As String = String.Join(" ", AllControls(f).OfType(Of Label).Select(Function(l) l.Text)) & " " & f.Text
                If Answer(f) Then Dialogs.Add(texts)
            End If
        Next
    End Sub

    Public Shared Function AllControls(parent As Control) As IEnumerable(Of Control)
        ' Walks the tree depth-first and lazily, yielding each control followed by all of its
        ' descendants.
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    ''' <summary>Clicks the dialog's Yes or OK button.</summary>
    Public Shared Function AnswerYes(f As Form) As Boolean
        For Each b As Button In AllControls(f).OfType(Of Button)
            ' Strips the mnemonic marker, so "&Yes" compares as "Yes". The localized Yes and Ok
            ' resources are accepted as well.
            Dim t As String = b.Text.Replace("&", "")
            If b.Visible AndAlso (t = "Yes" OrElse t = "OK" OrElse t = "Ok" OrElse t = Global.dashboard.My.Resources.Resources.Yes OrElse t = Global.dashboard.My.Resources.Resources.Ok) Then
                ' At most one button is clicked per dialog on each tick. PerformClick applies that
                ' button's DialogResult.
                b.PerformClick()
                Return True
            End If
        Next
        Return False
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Restores the default so that dialogs shown while the program shuts down are still
        ' answered.
        Answer = AddressOf AnswerYes
        ' Runs on the test thread, so the close is posted to the UI thread. Closing the main form
        ' ends Main, and the Join waits for that for up to 20 seconds.
        If frmStartup IsNot Nothing AndAlso frmStartup.IsHandleCreated Then frmStartup.BeginInvoke(New Action(Sub() frmStartup.Close()))
        uiThread.Join(20000)
    End Sub
End Class

''' <summary>
''' Test classes marked &lt;Collection("App")&gt; share one AppFixture, which is created before the
''' first of them runs and disposed after the last.
''' </summary>
<CollectionDefinition("App")>
Public Class AppCollection
    Implements ICollectionFixture(Of AppFixture)
End Class
