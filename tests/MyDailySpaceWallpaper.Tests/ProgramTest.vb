Imports System.Collections.ObjectModel
Imports System.Reflection
Imports System.Threading
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.Win32

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Base of the tests: each one starts and ends with no settings, log, list, wallpapers or
''' autostart entry in the program folder (the test host's), and runs the forms on a thread of its
''' own, as the program's single UI thread.
''' </summary>
Public MustInherit Class ProgramTest
    Implements IDisposable

    Protected Sub New()
        Call Init_PRG_Data("")
        Call Clean()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Call Clean()
    End Sub

    Private Sub Clean()
        For Each Name As String In {"config.txt", "log.txt", "wallpaperslist.txt", "MyDailySpaceWallpaper-1.1.zip"}
            File.Delete(DAT_Path & Name)
        Next
        For Each Name As String In {"wallpapers", "windowsWallpaper"}
            If (Directory.Exists(DAT_Path & Name)) Then Directory.Delete(DAT_Path & Name, True)
        Next
        Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Run").DeleteValue(PRG_Name, False)
        Call WEB_InitProxy("", "", "")
        WEB_Site_DATA = ""
        PRG_Exit = False
        DAT_Command = False
        DAT_TIMER_Autoclose = 300
    End Sub

    ''' <summary>
    ''' Runs the steps on a new STA thread (so the default form instances are new) and closes every
    ''' form afterwards. A message box left open would block: the wait fails the test instead.
    ''' </summary>
    Protected Shared Sub RunUI(ByVal my_Steps As Action)
        Dim Failure As Exception = Nothing
        Dim UI As New Thread(Sub()
                                 Try
                                     my_Steps()
                                 Catch ex As Exception
                                     Failure = ex
                                 Finally
                                     For Each OpenForm As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form))
                                         OpenForm.Dispose()
                                     Next
                                 End Try
                             End Sub)
        UI.SetApartmentState(ApartmentState.STA)
        UI.IsBackground = True
        UI.Start()
        If (UI.Join(TimeSpan.FromMinutes(5)) = False) Then Throw New TimeoutException("The program did not return: is a message box open?")
        If (Failure IsNot Nothing) Then Throw New TargetInvocationException(Failure)
    End Sub

    ''' <summary>
    ''' Starts the main form as the application framework does, with the given command line.
    ''' </summary>
    Protected Shared Function StartMain(ByVal ParamArray my_Args() As String) As Form_Main
        Dim App As WindowsFormsApplicationBase = Global.My_Daily_Space_Wallpaper.My.MyProject.Application
        GetType(ConsoleApplicationBase).GetProperty("InternalCommandLine", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(App, New ReadOnlyCollection(Of String)(my_Args), Nothing)
        Dim Main As Form_Main = Forms.Form_Main
        Main.Show()
        Return Main
    End Function

    Protected Shared ReadOnly Property Forms As Object
        Get
            Return Global.My_Daily_Space_Wallpaper.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>
    ''' A mouse click on a check box: it toggles, then raises Click.
    ''' </summary>
    Protected Shared Sub UserClick(ByVal my_CheckBox As CheckBox)
        Call CallPrivate(my_CheckBox, "OnClick", EventArgs.Empty)
    End Sub

    Protected Shared Function CallPrivate(ByVal my_Object As Object, ByVal my_Name As String, ByVal ParamArray my_Args() As Object) As Object
        Return my_Object.GetType().GetMethod(my_Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(my_Object, my_Args)
    End Function

    Protected Shared Function GetPrivate(ByVal my_Object As Object, ByVal my_Name As String) As Object
        Return my_Object.GetType().GetField(my_Name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(my_Object)
    End Function

End Class
