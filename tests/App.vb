Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts LorlaVex once for all tests as Start.main does, on a thread of its own, with its files
''' in a temporary folder, and acts on its window as a user would.
''' </summary>
Public Module App
    Public ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "LorlaVexTests" & Process.GetCurrentProcess.Id)
    ''' <summary>
    ''' Config.xml as the first start left it.
    ''' </summary>
    Public FirstConfig As String
    Public Started As Date
    Private ReadOnly StartLock As New Object

    Public Sub Launch()
        SyncLock StartLock
            If g_MainForm IsNot Nothing Then Return
            IO.Directory.CreateDirectory(Folder)
            g_ResourcesPath = Folder
            ' An automatic sync by interval saved by an earlier run; the other keys get defaults.
            IO.File.WriteAllText(Folder & "/Config.xml", "<Xml><Config ID=""IsAuto"" Value=""True"" /><Config ID=""AutoHanderInteval"" Value=""3600"" /></Xml>")
            CreateDatabase()
            ' The test runner ends this thread at its exit; Start.main's Catch then logs and throws.
            Dim ui As New Threading.Thread(Sub()
                                               Try
                                                   LorlaVex.Start.main()
                                               Catch ex As Exception
                                               End Try
                                           End Sub)
            ui.SetApartmentState(Threading.ApartmentState.STA)
            ui.IsBackground = True
            ui.Start()
            WaitFor(Function() g_MainForm IsNot Nothing AndAlso g_MainForm.IsHandleCreated AndAlso g_MainForm.Visible, 60)
            FirstConfig = IO.File.ReadAllText(Folder & "/Config.xml")
            Started = Date.Now
            ' Under Xvfb the first map of the window reports its designer size late; a height set
            ' before that report is overwritten.
            Threading.Thread.Sleep(1000)
        End SyncLock
    End Sub

    ''' <summary>
    ''' A fresh ntpdb.mdb from the schema that ships beside LorlaVex.exe.
    ''' </summary>
    Public Sub CreateDatabase()
        Dim db As String = Folder & "/ntpdb.mdb"
        IO.File.Delete(db)
        Dim sqlite As Process = Process.Start(New ProcessStartInfo("sqlite3", """" & db & """") With {.UseShellExecute = False, .RedirectStandardInput = True})
        sqlite.StandardInput.Write(IO.File.ReadAllText(IO.Path.Combine(IO.Path.GetDirectoryName(GetType(MainForm).Assembly.Location), "ntpdb.sql")))
        sqlite.StandardInput.Close()
        sqlite.WaitForExit()
    End Sub

    Public Function Rows(ByVal sql As String) As Integer
        Return GetResultBySQL(sql).Tables(0).Rows.Count
    End Function

    Public Sub Ui(ByVal action As Action)
        g_MainForm.Invoke(action)
    End Sub

    Public Function Ui(Of T)(ByVal f As Func(Of T)) As T
        Return CType(g_MainForm.Invoke(f), T)
    End Function

    Public Sub WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Double = 10)
        Dim deadline As Date = Date.Now.AddSeconds(seconds)
        Do Until condition()
            If Date.Now > deadline Then Throw New TimeoutException("condition not met in " & seconds & " s")
            Threading.Thread.Sleep(50)
        Loop
    End Sub

    ''' <summary>
    ''' A private field by name.
    ''' </summary>
    Public Function Member(ByVal obj As Object, ByVal name As String) As Object
        Return obj.GetType.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(obj)
    End Function

    Public Sub SetMember(ByVal obj As Object, ByVal name As String, ByVal value As Object)
        obj.GetType.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(obj, value)
    End Sub

    Public Function Find(ByVal parent As Control, ByVal name As String) As Control
        Return parent.Controls.Find(name, True)(0)
    End Function

    Public Function TextOf(ByVal parent As Control, ByVal name As String) As String
        Return Ui(Function() Find(parent, name).Text)
    End Function

    ''' <summary>
    ''' Raises Click on the window's thread, as a mouse click does.
    ''' </summary>
    Public Sub Click(ByVal control As Control)
        Ui(Press(control))
    End Sub

    Public Function Press(ByVal control As Control) As Action
        Return Sub() control.GetType.GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(control, {EventArgs.Empty})
    End Function

    ''' <summary>
    ''' Opens a form of the program beside the window, not modally.
    ''' </summary>
    Public Function Open(Of T As {Form, New})() As T
        Return Ui(Function()
                      Dim f As New T
                      f.Show()
                      Return f
                  End Function)
    End Function

    Public Function OpenForm(ByVal typeName As String) As Form
        Dim found As Form = Nothing
        WaitFor(Function()
                    Try
                        found = Application.OpenForms.OfType(Of Form).FirstOrDefault(Function(f) f.GetType.Name = typeName AndAlso f.Visible)
                    Catch ex As InvalidOperationException
                    End Try
                    Return found IsNot Nothing
                End Function)
        Return found
    End Function

    ''' <summary>
    ''' Starts action on the window's thread without waiting for it, then waits for a modal form of
    ''' the named type (a message box is a MessageBoxForm), closes it and returns its texts.
    ''' </summary>
    Public Function CloseDialog(ByVal typeName As String, Optional ByVal action As Action = Nothing) As String
        If action IsNot Nothing Then g_MainForm.BeginInvoke(action)
        Dim dialog As Form = OpenForm(typeName)
        Dim texts As String = CStr(dialog.Invoke(New Func(Of String)(Function() AllText(dialog))))
        dialog.Invoke(New Action(AddressOf dialog.Close))
        WaitFor(Function() Not dialog.Visible)
        Return texts
    End Function

    Private Function AllText(ByVal control As Control) As String
        Dim texts As String = control.Text
        For Each field As FieldInfo In control.GetType.GetFields(BindingFlags.Instance Or BindingFlags.NonPublic)
            If field.FieldType Is GetType(String) Then texts &= "|" & CStr(field.GetValue(control))
        Next
        For Each child As Control In control.Controls
            texts &= "|" & AllText(child)
        Next
        Return texts
    End Function
End Module
