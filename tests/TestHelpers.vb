Imports System.Collections.Concurrent
Imports System.IO
Imports System.Threading
Imports Npgsql

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Runs every test body on one UI thread in the Japanese culture the program is made for. Message
' boxes are answered (Yes, or OK) and recorded as "caption:text"; modal forms are driven by
' WithModal.
Friend Module UI

    ''' <summary>
    ''' Filled by Answer_MessageBoxes and cleared at the start of each body, so it holds only that
    ''' test's boxes.
    ''' </summary>
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>
    ''' Each Run adds one body and waits for it, so bodies execute one at a time, in order.
    ''' </summary>
    Private ReadOnly queue As New BlockingCollection(Of Action)
    ''' <summary>
    ''' Created by the first Run and kept for the whole process, so every test shares this one STA
    ''' thread.
    ''' </summary>
    Private uiThread As Thread

    Public Sub Run(ByVal body As Action)
        Dim err As Exception = Nothing
        Dim done As New ManualResetEventSlim

        ' Parallel test runs are disabled for the assembly, so Run calls do not overlap here.
        If uiThread Is Nothing Then
            uiThread = New Thread(AddressOf Loop_Actions) With {.IsBackground = True}
            ' Windows Forms and modal dialogs need a single-threaded apartment.
            uiThread.SetApartmentState(ApartmentState.STA)
            uiThread.Start()
        End If
        queue.Add(Sub()
                      Try
                          Messages.Clear()
                          body()
                      Catch ex As Exception
                          err = ex
                      Finally
                          ' The forms are copied to an array first because disposing removes them
                          ' from OpenForms, and Reverse disposes the newest first.
                          For Each f As Form In Application.OpenForms.Cast(Of Form).Reverse.ToArray
                              f.Dispose()
                          Next
                          ' done is set even when the body throws, so the waiting test thread
                          ' always wakes.
                          done.Set()
                      End Try
                  End Sub)
        ' Two minutes bounds a body stuck behind a dialog nothing answers. A timeout fails the
        ' test.
        Assert.True(done.Wait(TimeSpan.FromMinutes(2)), "the test did not end")
        If err IsNot Nothing Then
            ' Rethrows on the test thread with the original stack, so the failing assertion from
            ' the UI thread is reported.
            Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(err).Throw()
        End If
    End Sub

    Private Sub Loop_Actions()
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("ja-JP")
        ' A Windows Forms timer ticks in any message loop on this thread, including a modal box's
        ' nested loop. That lets boxes be answered while the code that showed them is blocked.
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler timer.Tick, AddressOf Answer_MessageBoxes
        timer.Start()
        ' GetConsumingEnumerable blocks until work arrives. Adding is never completed, so the loop
        ' lasts as long as the process.
        For Each action As Action In queue.GetConsumingEnumerable()
            action()
        Next
    End Sub

    Private Sub Answer_MessageBoxes(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray
            ' Only a visible box with no result yet is taken, so a later tick before it closes
            ' does not record it twice. Its text and buttons are read from private fields by
            ' reflection.
            If f.GetType.Name = "MessageBoxForm" AndAlso f.Visible AndAlso f.DialogResult = DialogResult.None Then
                Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
                Messages.Add(f.Text & ":" & f.GetType.GetField("msgbox_text", flags).GetValue(f).ToString)
                Dim buttons = CType(f.GetType.GetField("msgbox_buttons", flags).GetValue(f), MessageBoxButtons)
                ' Yes/No boxes get Yes and any other button set gets OK. Setting DialogResult ends
                ' the box's modal loop.
                f.DialogResult = If(buttons = MessageBoxButtons.YesNo, DialogResult.Yes, DialogResult.OK)
            End If
        Next
    End Sub

    ' Calls open, which shows a modal T; runs body on it once it is up, then closes it if body left
    ' it open.
    Public Sub WithModal(Of T As Form)(ByVal open As Action, ByVal body As Action(Of T))
        Dim err As Exception = Nothing
        Dim shown As T = Nothing
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}

        ' Runs inside the modal loop that open starts, polling every 50 ms for the newest visible
        ' T.
        AddHandler timer.Tick, Sub()
                                   Dim f As T = Application.OpenForms.OfType(Of T).LastOrDefault(Function(x) x.Visible)
                                   If f Is Nothing Then Exit Sub
                                   ' Stopped before body runs, so dialogs the body opens cannot
                                   ' re-enter this handler.
                                   timer.Stop()
                                   shown = f
                                   Try
                                       body(f)
                                   Catch ex As Exception
                                       ' The exception is caught instead of escaping the tick, and
                                       ' is kept to rethrow after open returns.
                                       err = ex
                                   End Try
                                   ' Closing ends the modal loop so open can return. A form the
                                   ' body already dismissed is left alone.
                                   If f.Visible Then f.Close()
                               End Sub
        timer.Start()
        ' Blocks until the modal form closes. If T never became visible, shown stays Nothing and
        ' the final assertion fails.
        open()
        timer.Dispose()
        ' Closing a modal dialog only hides it, so it is disposed here.
        If shown IsNot Nothing Then shown.Dispose()
        ' A body failure is rethrown before the not-shown check, so the real assertion is the one
        ' reported.
        If err IsNot Nothing Then
            Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(err).Throw()
        End If
        Assert.True(shown IsNot Nothing, GetType(T).Name & " was not shown")
    End Sub

    ' The start as a user makes it: frmMain, the trial dialog answered with 試用.
    Public Function Start_Main() As frmMain
        Dim main As New frmMain
        ' The trial dialog has to appear while main.Show runs, or this WithModal fails the test.
        WithModal(Of frmKaniPass)(Sub() main.Show(), Sub(f) f.cmdTrial.PerformClick())
        Return main
    End Function

End Module

' The test database (stubs/orca_db.sh) and the program's ini (basORCA.Get_IniFileName).
Friend Module Orca

    ''' <summary>
    ''' The environment variable overrides the port, and 5433 is the default.
    ''' </summary>
    Public ReadOnly DbPort As String = If(Environment.GetEnvironmentVariable("ORCA_DB_PORT"), "5433")
    ''' <summary>
    ''' The seed writes this month and day of month as literals, so changing Day means changing
    ''' Insert_Patients too.
    ''' </summary>
    Public ReadOnly Day As New Date(2026, 12, 16)
    ''' <summary>
    ''' These are the tables Clear empties, and each one is filled by the seed.
    ''' </summary>
    Private ReadOnly tables As String() = {"tbl_ptnum", "tbl_ptinf", "tbl_ptnyuinrrk", "tbl_sryact", "tbl_sryacct_main", "tbl_tensu",
                                           "tbl_srykamst", "tbl_btumst", "tbl_jyurrk", "tbl_srycmt"}

    ' A fresh ini: ORCA database and API settings for this machine, no trial date yet.
    Public Sub Write_Ini(Optional ByVal dbAddress As String = "127.0.0.1", Optional ByVal dbPort As String = Nothing)
        ' Reading Api.Port initializes the Api module, so the first ini written starts its
        ' process.
        File.WriteAllLines(basORCA.Get_IniFileName(), {"[ORCA]", "IPAddress=" & dbAddress, "Port=" & If(dbPort, Orca.DbPort), "DBName=orca", "User=orca",
                                     "Password=", "KanjyaKeta=5", "[Option]", "API_HOST=127.0.0.1", "API_PORT=" & Api.Port,
                                     "API_USER=" & Api.User, "API_PASSWD=" & Api.Password, "Interval=0"})
    End Sub

    Private Function Connect() As NpgsqlConnection
        ' Each helper opens its own connection and closes it through Using.
        Dim conn As New NpgsqlConnection("Host=127.0.0.1;Port=" & DbPort & ";Database=orca;Username=orca")
        conn.Open()
        Return conn
    End Function

    Public Sub Insert(ByVal table As String, ByVal columns As String, ByVal ParamArray values As Object())
        ' Parameter names follow column positions: "a,b,c" gives @p0,@p1,@p2, filled from values
        ' in the same order.
        Dim names As String() = columns.Split(","c).Select(Function(c, i) "@p" & i).ToArray
        Using conn = Connect(), cmd As New NpgsqlCommand("INSERT INTO " & table & " (" & columns & ") VALUES (" & String.Join(",", names) & ")", conn)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("p" & i, values(i))
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Function Termid(ByVal zainum As Integer) As String
        ' DISTINCT collapses the 剤's rows to one termid, and ExecuteScalar returns the first row's
        ' value.
        Using conn = Connect(), cmd As New NpgsqlCommand("SELECT DISTINCT termid FROM tbl_sryact WHERE zainum = @z", conn)
            ' Compared as a decimal, matching how the seed stores zainum with CDec.
            cmd.Parameters.AddWithValue("z", CDec(zainum))
            Return cmd.ExecuteScalar().ToString
        End Using
    End Function

    Public Sub Remove_Doctor(ByVal ptid As Integer)
        Using conn = Connect(), cmd As New NpgsqlCommand("DELETE FROM tbl_jyurrk WHERE ptid = @p", conn)
            cmd.Parameters.AddWithValue("p", CDec(ptid))
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Sub Clear()
        Using conn = Connect()
            For Each table As String In tables
                Using cmd As New NpgsqlCommand("DELETE FROM " & table, conn)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    Public Sub Patient(ByVal ptid As Integer, ByVal name As String, ByVal kana As String, ByVal sex As String, ByVal birthday As String,
                       ByVal ward As String, Optional ByVal discharged As String = "99999999")
        ' The patient number is the id padded to five digits, so 1 gives "00001".
        Insert("tbl_ptnum", "hospnum,ptid,ptnum", 1D, CDec(ptid), ptid.ToString("00000"))
        Insert("tbl_ptinf", "hospnum,ptid,name,kananame,sex,birthday", 1D, CDec(ptid), name, kana, sex, birthday)
        ' The room is "0000" & ward & "01", so ward 01 gives 0000" & "01" & "01", that is
        ' 00000101. The discharge day defaults to 99999999, while an earlier one drops the patient
        ' from the edit search.
        Insert("tbl_ptnyuinrrk", "hospnum,ptid,rrknum,btunum,brmnum,nyuinymd,taiinymd", 1D, CDec(ptid), 1D, ward, "0000" & ward & "01", "20261101", discharged)
        Insert("tbl_jyurrk", "hospnum,ptid,sryymd,sryka,nyugaikbn,drcd", 1D, CDec(ptid), "20261101", "01", "1", "1000" & ptid)
    End Sub

    ' One 剤 of an inpatient: codes with quantities in the slots of one line, given on day of month.
    Public Sub Zai(ByVal ptid As Integer, ByVal sryym As String, ByVal zainum As Integer, ByVal srykbn As String, ByVal termid As String,
                   ByVal day As Integer, ByVal ParamArray drugs As Object())
        ' drugs alternate code and quantity: ("620000001", 1, "620000002", 2) fills slots 1 and 2.
        ' The integer division ignores an odd trailing item.
        Dim columns As String = "hospnum,ptid,nyugaikbn,sryym,zainum,rennum,sryka,srykbn,termid"
        Dim values As New List(Of Object) From {1D, CDec(ptid), "1", sryym, CDec(zainum), 1D, "01", srykbn, termid}
        For slot As Integer = 1 To drugs.Length \ 2
            columns &= ",srycd" & slot & ",srysuryo" & slot
            values.Add(drugs(slot * 2 - 2))
            values.Add(CDec(drugs(slot * 2 - 1)))
        Next
        Insert("tbl_sryact", columns, values.ToArray)
        ' The account row puts 1 in the day_ column for the given day, so 16 fills day_16.
        Insert("tbl_sryacct_main", "hospnum,ptid,nyugaikbn,sryym,zainum,hkncombi,drcd,day_" & day, 1D, CDec(ptid), "1", sryym, CDec(zainum), "000" & ptid, "", 1D)
    End Sub

    ' The rows most tests share: two wards, three drugs, and on 2026/12/16 two inpatients
    ' (山田: 内服 101 and 頓服 103 TEIKI, 外用 102 general with a comment line; 佐藤: 内服 201 TEIKI,
    ' whose 剤 number also stands in November's accounts) and one discharged patient with a TEIKI 剤.
    Public Sub Insert_Patients()
        ' Clearing first gives every test the same rows, whatever an earlier test changed.
        Clear()
        Insert("tbl_btumst", "btunum,btuname", "01", "東病棟")
        Insert("tbl_btumst", "btunum,btuname", "02", "西病棟")
        Insert("tbl_srykamst", "sryka,srykaname", "01", "内科")
        Insert("tbl_tensu", "srycd,name,taniname", "620000001", "アムロジピン錠５ｍｇ", "錠")
        Insert("tbl_tensu", "srycd,name,taniname", "620000002", "マグミット錠３３０ｍｇ", "錠")
        Insert("tbl_tensu", "srycd,name,taniname", "620000003", "ロキソニンテープ", "枚")
        Insert("tbl_tensu", "srycd,name,taniname", "810000001", "コメント", "")
        Patient(1, "山田 太郎", "ヤマダ タロウ", "1", "19450815", "01")
        Patient(2, "佐藤 花子", "サトウ ハナコ", "2", "19890108", "02")
        Patient(3, "鈴木 一郎", "スズキ イチロウ", "1", "19500101", "01", "20261210")
        Zai(1, "202612", 101, "21", "TEIKI", 16, "620000001", 1, "620000002", 2)
        Zai(1, "202612", 102, "23", "", 16, "620000003", 1, "810000001", 1)
        Insert("tbl_srycmt", "hospnum,ptid,zainum,rennum,srycd,cmtnaiyo", 1D, 1D, 102D, 1D, "810000001", "就寝前に貼付")
        Zai(1, "202612", 103, "22", "TEIKI", 16, "620000003", 2)
        Zai(2, "202612", 201, "21", "TEIKI", 16, "620000002", 3)
        Insert("tbl_sryacct_main", "hospnum,ptid,nyugaikbn,sryym,zainum,hkncombi,drcd,day_16", 1D, 2D, "1", "202611", 201D, "0002", "", 1D)
        Zai(3, "202612", 301, "21", "TEIKI", 16, "620000001", 1)
    End Sub

    Public Function Cells(ByVal grid As DataGridView, ByVal column As Integer) As String()
        ' Reads one column down all rows in display order, as strings.
        Return grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(column).Value.ToString).ToArray
    End Function

End Module

' The ORCA API stand-in (stubs/OrcaApiStub), started once for the run on a free port.
Friend Module Api

    Public Const User As String = "ormaster"
    Public Const Password As String = "ormpass"
    ''' <summary>
    ''' The process id in the name keeps separate test processes from sharing a file.
    ''' </summary>
    Public ReadOnly Received As String = Path.Combine(Path.GetTempPath(), "orca-api-received-" & Process.GetCurrentProcess.Id & ".xml")
    Public ReadOnly Port As String = Start_Stub()

    Private Function Start_Stub() As String
        ' Binding to port 0 lets the system choose a free port, which is released for the child
        ' process to take.
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        listener.Start()
        Dim freePort As String = CType(listener.LocalEndpoint, Net.IPEndPoint).Port.ToString
        listener.Stop()

        ' OrcaApiStub.exe beside the program runs under mono, given the port, user, password and
        ' received-file path.
        Dim stub As Process = Process.Start(New ProcessStartInfo("mono", String.Join(" ", Path.Combine(basNetKyoutuu.Get_AppPath2(), "OrcaApiStub.exe"),
                                                                                   freePort, User, Password, Received)) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' The process is killed when the test domain unloads.
        AddHandler AppDomain.CurrentDomain.DomainUnload, Sub() stub.Kill()
        ' Polls up to 100 times, 100 ms apart (about ten seconds), until a connection succeeds.
        ' The port is returned either way.
        For i As Integer = 1 To 100
            Try
                Using client As New Net.Sockets.TcpClient("127.0.0.1", Integer.Parse(freePort))
                End Using
                Exit For
            Catch ex As Net.Sockets.SocketException
                Thread.Sleep(100)
            End Try
        Next
        Return freePort
    End Function

    ' The bodies the stand-in accepted since the last call.
    Public Function Bodies() As XElement()
        If Not File.Exists(Received) Then Return {}
        Dim text As String = File.ReadAllText(Received)
        ' Deleting after reading makes the next call see only new bodies. The <all> wrapper lets
        ' several appended bodies parse as one document.
        File.Delete(Received)
        Return XElement.Parse("<all>" & text & "</all>").Elements.ToArray
    End Function

End Module
