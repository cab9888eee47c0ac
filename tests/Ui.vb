Imports System.Reflection

''' <summary>
''' Stands in for the person at the screen while a test runs the program: every message box is
''' recorded and its first button (OK) pressed; a form the test waits for gets its action once
''' it shows. A Windows Forms timer does it, so it works inside the program's modal loops.
''' </summary>
Friend Class Ui
    Implements IDisposable

    Public ReadOnly Messages As New List(Of String)
    Private failure As Exception
    Private ReadOnly actions As New List(Of KeyValuePair(Of Type, Action(Of Form)))
    Private WithEvents timer As New Timer With {.Interval = 30}

    Public Sub New()
        timer.Start()
    End Sub

    ''' <summary>The main window, started as the program starts it (its Load runs once).</summary>
    Public Shared Function Program() As mdlkousei
        Dim main As mdlkousei = Global.COBplusEDIT.My.MyProject.Forms.mdlkousei
        main.Show()
        Application.DoEvents()
        Return main
    End Function

    ''' <summary>A new .mdb at file (File_name_mdb) with an empty mdllist in PLUS sizes, made by the program's own Create_mdb.</summary>
    Public Shared Sub NewMdb(file As String)
        Program()
        reOPEN_log()                               ' as each job does before it writes the tables
        File_name_mdb = file
        LANG_PRCS_type = "plus_ext"
        Create_mdb("", "mdllist")
    End Sub

    ''' <summary>A new .mdb at file with an mdllist of PLUS modules, each (element, export), written by the program's own routines.</summary>
    Public Shared Sub ModuleTable(file As String, ParamArray modules As String()())
        NewMdb(file)
        MDB_Internal = True
        Open_file_mdb("mdllist")
        For Each m As String() In modules
            Element_name = m(0)
            Element_type = "PLS"
            Element_EMBM = "EM"
            Export_name = m(1)
            Export_name_cnt = 1
            Import_cnt = 0
            Insert_mdb()
        Next
        dbDatabase.Close()
    End Sub

    ''' <summary>A new folder holding the given files (name, text, name, text...).</summary>
    Public Shared Function Folder(ParamArray files As String()) As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "cobplus-" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Directory.CreateDirectory(dir)
        For i As Integer = 0 To files.Length - 2 Step 2
            File.WriteAllText(Path.Combine(dir, files(i)), files(i + 1))
        Next
        Return dir
    End Function

    ''' <summary>Runs act on the next form of type T that shows.</summary>
    Public Sub OnShow(Of T As Form)(act As Action(Of T))
        actions.Add(New KeyValuePair(Of Type, Action(Of Form))(GetType(T),
            Sub(f)
                Try
                    act(CType(f, T))
                Catch ex As Exception
                    failure = If(failure, ex)
                    f.Close()
                End Try
            End Sub))
    End Sub

    ''' <summary>Chooses dir in the next fileio_f (folder and files) and presses 了解.</summary>
    Public Sub PickFolder(dir As String)
        OnShow(Of fileio_f)(Sub(f)
                                f.Dirselect.Path = dir
                                f.commandok.PerformClick()
                            End Sub)
    End Sub

    ''' <summary>Chooses the file name in dir in the next fileio (one file) and presses OK.</summary>
    Public Sub PickFile(dir As String, name As String)
        OnShow(Of fileio)(Sub(f)
                              f.Dirselect.Path = dir
                              f.Fileselect.SelectedIndex = f.Fileselect.Items.IndexOf(name)
                              f.commandok.PerformClick()
                          End Sub)
    End Sub

    Private Sub Answer(sender As Object, e As EventArgs) Handles timer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Visible Then Continue For
            Dim type As Type = f.GetType()
            If type.Name = "MessageBoxForm" Then
                Messages.Add(CStr(type.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                Dim buttons As Button() = type.GetField("buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
                buttons(0).PerformClick()
                Continue For
            End If
            Dim i As Integer = actions.FindIndex(Function(a) a.Key Is type)
            If i < 0 Then Continue For
            Dim act As Action(Of Form) = actions(i).Value
            actions.RemoveAt(i)
            ' Later, outside this tick: the timer stays quiet while its own tick runs.
            f.BeginInvoke(act, f)
        Next
    End Sub

    ''' <summary>Throws what went wrong in an action; a run that went on raised nothing.</summary>
    Public Sub Done()
        If failure IsNot Nothing Then Throw New Exception("in the program's window", failure)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Dispose()
    End Sub
End Class
