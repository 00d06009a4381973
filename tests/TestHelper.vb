Imports System.Reflection

''' <summary>
''' Each test's own data folder (HOME and MainModule.strPath), and forms loaded as the program
''' loads them.
''' </summary>
Friend Module TestHelper

    ''' <summary>Points HOME, the data folder and the settings folder at a new temp folder.</summary>
    Friend Function NewHome() As String
        Dim home As String = Path.Combine(Path.GetTempPath(), "ds-test-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(home)
        Environment.SetEnvironmentVariable("HOME", home)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(home, ".config"))
        MainModule.strPath = Path.Combine(home, My.Application.Info.ProductName)
        MainModule.strDataPath = Path.Combine(home, ".config", "DESKTOP SCHEDULER")
        Directory.CreateDirectory(MainModule.strDataPath)
        Settings.Instance = New Settings()
        Return home
    End Function

    ''' <summary>Makes the data folder and its files as frmMain's Load does.</summary>
    Friend Function StartProgram() As frmMain
        ' Application.StartupPath is the test host's folder here, so Holiday.dat is put in place first.
        Directory.CreateDirectory(MainModule.strPath)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Holiday.dat"), DataFile("Holiday.dat"), True)
        Dim frm As New frmMain()
        Raise(frm, "OnLoad", EventArgs.Empty)
        Return frm
    End Function

    ''' <summary>dlgMain loaded behind the licence check: Load runs, Shown does not.</summary>
    Friend Function LoadMain() As dlgMain
        Dim dlg As New dlgMain()
        Raise(dlg, "OnLoad", EventArgs.Empty)
        Return dlg
    End Function

    ''' <summary>Calls a form's protected On... method, which raises its event.</summary>
    Friend Sub Raise(ByVal target As Object, ByVal method As String, ByVal e As EventArgs)
        Dim m As MethodInfo = target.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, New Type() {e.GetType()}, Nothing)
        If m Is Nothing Then m = target.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
        m.Invoke(target, New Object() {e})
    End Sub

    ''' <summary>
    ''' Runs work while every message box or other modal form that it opens is answered with
    ''' result; returns the caption and text of each.
    ''' </summary>
    Friend Function AnswerDialogs(ByVal work As Action, Optional ByVal result As DialogResult = DialogResult.OK, Optional ByVal answer As Action(Of Form) = Nothing) As List(Of String)
        Dim seen As New List(Of String)
        Dim before As New List(Of Form)(Application.OpenForms.Cast(Of Form))
        Dim t As New Timer() With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If before.Contains(f) OrElse Not f.Visible OrElse Not f.Modal Then Continue For
                                   Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                                   seen.Add(f.Text & ":" & If(text Is Nothing, "", CStr(text.GetValue(f))))
                                   If answer IsNot Nothing AndAlso text Is Nothing Then answer(f) Else f.DialogResult = result
                               Next
                           End Sub
        t.Start()
        Try
            work()
        Finally
            t.Stop()
            t.Dispose()
        End Try
        Return seen
    End Function

    ''' <summary>Index of the first calendar row of the day.</summary>
    Friend Function RowOf(ByVal dlg As dlgMain, ByVal day As Date) As Integer
        Return dlg.dgvDateSchedule.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Tag) & Convert.ToString(r.Cells("DateColumn").Value).Split("("c)(0) = Format(day, "yyyy年MM月dd日")).Index
    End Function

    ''' <summary>Types text into a cell through the grid's editor, as a user does: select, edit, leave.</summary>
    Friend Sub TypeIn(ByVal dgv As DataGridView, ByVal row As Integer, ByVal col As String, ByVal text As String)
        dgv.CurrentCell = dgv.Rows(row).Cells(col)
        dgv.BeginEdit(True)
        dgv.EditingControl.Text = text
        dgv.EndEdit()
    End Sub

    Friend Function DataFile(ByVal name As String) As String
        Return Path.Combine(MainModule.strPath, name)
    End Function

End Module
