Imports System.IO
Imports System.Threading
Imports Renriren.Controls

''' <summary>
''' What several tests share. WaitFor and WithProgram run on the test's side; the rest run inside
''' the program's domain, through ProgramHost.Evaluate.
''' </summary>
Public Module TestHelpers

    ''' <summary>
    ''' The program's settings file.
    ''' </summary>
    Public ReadOnly SettingsFile As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Renriren", "Settings", "SprintPro.xml")

    Public Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 60) As Boolean
        Dim giveUp As DateTime = DateTime.Now.AddSeconds(seconds)
        While Not condition()
            If DateTime.Now > giveUp Then Return False
            Thread.Sleep(250)
        End While
        Return True
    End Function

    ''' <summary>
    ''' Runs a test with the program up, and puts the settings file back as it was afterwards, so
    ''' the settings changed here do not reach the other tests.
    ''' </summary>
    Public Sub WithProgram(ByVal test As Action(Of ProgramHost))
        Dim before As Byte() = If(File.Exists(SettingsFile), File.ReadAllBytes(SettingsFile), Nothing)
        Try
            Using program As New ProgramHost()
                test(program)
            End Using
        Finally
            If before Is Nothing Then
                File.Delete(SettingsFile)
            Else
                File.WriteAllBytes(SettingsFile, before)
            End If
        End Try
    End Sub

    Public Function Descendants(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(Descendants(c)))
    End Function

    Public Function Find(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        Return DirectCast(parent.Controls.Find(name, True).First(), T)
    End Function

    ''' <summary>
    ''' Runs an action from the program's message loop once this call has returned (for one that
    ''' opens a modal window). A one-shot timer rather than BeginInvoke: under Mono, BeginInvoke
    ''' from here runs the action under the test thread's execution context, where
    ''' SynchronizationContext.Current is not the Windows Forms one and BackgroundWorker progress
    ''' never reaches the window.
    ''' </summary>
    Public Sub Later(ByVal action As Action)
        Dim timer As New System.Windows.Forms.Timer() With {.Interval = 1}
        AddHandler timer.Tick, Sub()
                                   timer.Dispose()
                                   action()
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>
    ''' Clicks a menu bar item, once this call has returned.
    ''' </summary>
    Public Sub ChooseLater(ByVal type As MenuPanel.MenuButtonType)
        Dim strip = AppGlobals.Menubar.Controls.OfType(Of MenuStrip)().First()
        Dim item = strip.Items.OfType(Of Renriren.Controls.ToolStripMenuItem)().SelectMany(Function(m) m.DropDownItems.OfType(Of Renriren.Controls.ToolStripMenuItem)()).First(Function(i) i.MenuButtonType = type)
        Later(AddressOf item.PerformClick)
    End Sub

    ''' <summary>
    ''' The name of the modal window on top, if any.
    ''' </summary>
    Public Function TopDialog() As Object
        Return Application.OpenForms.Cast(Of System.Windows.Forms.Form)().LastOrDefault(Function(f) f.Modal)?.GetType().Name
    End Function

    Public Function EnterPassword(ByVal password As String) As Object
        Dim dialog = Application.OpenForms.OfType(Of dlgPassword)().First()
        Find(Of Control)(dialog, "txtPassword").Text = password
        Find(Of Renriren.Controls.Button)(dialog, "btnOK").PerformClick()
        Return True
    End Function

    Public Function EnterWrongPassword() As Object
        Return EnterPassword("0000")
    End Function

    Public Function EnterRightPassword() As Object
        Return EnterPassword("1234")
    End Function

End Module
