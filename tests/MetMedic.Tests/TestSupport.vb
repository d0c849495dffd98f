Imports System.IO
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Runtime.InteropServices
Imports System.Threading

' The program keeps its state in globals (Prefs, IniFile, the databases, Form1.DefInstance).
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Shared helpers for MetMedic's tests: a UI thread, Form1 started as Sub Main starts it, calling
''' a form's private handlers, dismissing modal dialogs so that no test hangs, and a temp folder.
''' </summary>
Friend Module TestSupport

    ''' <summary>Folder of MetMedic.exe, where the program keeps MetMedic.ini and log.txt.</summary>
    Public ReadOnly ProgramDir As String = Path.GetDirectoryName(GetType(Form1).Assembly.Location)

    <DllImport("__Internal")>
    Private Function mono_runtime_set_main_args(ByVal argc As Integer, ByVal argv As String()) As Integer
    End Function

    ''' <summary>
    ''' Makes the command line start with MetMedic.exe, as when the program runs, so that
    ''' Application.StartupPath (the home of MetMedic.ini and log.txt) is ProgramDir and not the
    ''' test host's folder. StartForm1 and ResetSettings call it; call it first in any other test
    ''' whose code may log (log.txt) or read settings.
    ''' </summary>
    Public Sub RunAsProgram()
        If Application.StartupPath <> ProgramDir Then mono_runtime_set_main_args(1, {Path.Combine(ProgramDir, "MetMedic.exe")})
    End Sub

    ''' <summary>
    ''' Runs Action on a fresh STA thread, as the program's UI thread, and rethrows its failure.
    ''' Every form still open at the end is disposed (without Closing, so no settings are saved).
    ''' </summary>
    Public Sub OnUiThread(ByVal Action As Action)
        Dim Failure As ExceptionDispatchInfo = Nothing
        Dim Ui As New Thread(Sub()
                                 Try
                                     Action()
                                 Catch ex As Exception
                                     Failure = ExceptionDispatchInfo.Capture(ex)
                                 Finally
                                     For Each Open As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                         Open.Dispose()
                                     Next
                                     Application.ExitThread()
                                 End Try
                             End Sub)
        Ui.IsBackground = True
        Ui.SetApartmentState(ApartmentState.STA)
        Ui.Start()
        If Not Ui.Join(TimeSpan.FromMinutes(2)) Then Throw New TimeoutException("The UI thread did not finish.")
        If Failure IsNot Nothing Then Failure.Throw()
    End Sub

    ''' <summary>Deletes MetMedic.ini and log.txt beside the program, for a first start.</summary>
    Public Sub ResetSettings()
        RunAsProgram()
        File.Delete(Path.Combine(ProgramDir, "MetMedic.ini"))
        File.Delete(Path.Combine(ProgramDir, "log.txt"))
    End Sub

    ''' <summary>
    ''' Builds Form1 as Sub Main does (the first instance becomes the default instance) and shows
    ''' it as Application.Run does, which runs its Load. Call on the UI thread.
    ''' </summary>
    Public Function StartForm1() As Form1
        RunAsProgram()
        Form1.DefInstance = Nothing
        Dim Main As Form1 = Form1.DefInstance
        Main.Show()
        Application.DoEvents()
        Return Main
    End Function

    ''' <summary>Calls a private event handler of Target, e.g. Handler(Form1, "BtnBrowse_Click").</summary>
    Public Sub CallHandler(ByVal Target As Object, ByVal Handler As String, Optional ByVal e As EventArgs = Nothing)
        Dim Method As MethodInfo = Target.GetType().GetMethod(Handler, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
        Try
            Method.Invoke(Target, New Object() {Target, If(e, EventArgs.Empty)})
        Catch ex As TargetInvocationException
            ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
        End Try
    End Sub

    ''' <summary>
    ''' Runs Action (on the UI thread) while a timer watches for modal dialogs (message boxes,
    ''' file dialogs, the program's own dialogs). Respond, if given, sees each dialog once and may
    ''' fill it in and close it itself, returning True; any dialog still open afterwards is closed.
    ''' Returns the titles of the dialogs seen, in order.
    ''' </summary>
    Public Function WithModalsDismissed(ByVal Action As Action, Optional ByVal Respond As Func(Of Form, Boolean) = Nothing) As List(Of String)
        Dim Seen As New List(Of String)
        Dim Known As New HashSet(Of Form)
        Dim Watch As New System.Windows.Forms.Timer With {.Interval = 150}
        AddHandler Watch.Tick, Sub()
                                   For Each Dialog As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                       If Not Dialog.Modal OrElse Not Dialog.Visible Then Continue For
                                       If Known.Add(Dialog) Then
                                           Seen.Add(Dialog.Text)
                                           If Respond IsNot Nothing AndAlso Respond(Dialog) Then Continue For
                                       End If
                                       Dialog.Close()
                                   Next
                               End Sub
        Watch.Start()
        Try
            Action()
        Finally
            Watch.Stop()
            Watch.Dispose()
        End Try
        Return Seen
    End Function

End Module

''' <summary>A fresh folder under the system temp folder, deleted with its contents on Dispose.</summary>
Friend NotInheritable Class TempDir
    Implements IDisposable

    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "MetMedic.Tests." & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(Folder)
    End Sub

    ''' <summary>The full path of Name in this folder.</summary>
    Public Function Item(ByVal Name As String) As String
        Return Path.Combine(Folder, Name)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            Directory.Delete(Folder, True)
        Catch ex As IOException
        End Try
    End Sub

End Class
