Imports System.IO
Imports System.Text

Module basNetKyoutuu

    'iniファイル・ログの文字コード
    Private ReadOnly encWShiftJis As Encoding = Encoding.GetEncoding(932)

    'プログラムのフォルダ（末尾の区切りなし）
    Public Function Get_AppPath2() As String
        ' The folder of the running assembly's file, not the working directory, so an ini path
        ' built from it stays beside the program however it is started.
        Return Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
    End Function

    'プログラムのファイル名（拡張子なし）
    Public Function Get_AppExeName2() As String
        Return Path.GetFileNameWithoutExtension(System.Reflection.Assembly.GetExecutingAssembly().Location)
    End Function

    'iniファイルから値を読む（キーまたはファイルがなければ既定値）
    Public Function GetPrivateProfileString(ByVal strWSection As String, ByVal strWKey As String, ByVal strWDefault As String, _
                                            ByVal sbWValue As StringBuilder, ByVal intWSize As Integer, ByVal strWFileName As String) As Integer
        ' Mirrors the Win32 call's shape: the result goes into sbWValue and the return is its
        ' length; a missing file or key yields strWDefault.
        Dim strWValue As String = strWDefault
        Dim strWLines As String() = Read_IniLines(strWFileName)
        Dim intWLine As Integer = Find_IniKey(strWLines, strWSection, strWKey)

        If intWLine >= 0 Then
            ' The value is everything after the first "=", trimmed, so a line "Port = 5432" gives
            ' "5432".
            strWValue = strWLines(intWLine).Substring(strWLines(intWLine).IndexOf("="c) + 1).Trim
        End If
        ' At most intWSize - 1 characters are kept, the default included; with intWSize 256 a
        ' 300-character value is cut to 255.
        If strWValue.Length > intWSize - 1 Then
            strWValue = strWValue.Substring(0, intWSize - 1)
        End If

        ' Cleared first because callers reuse one builder for several keys.
        sbWValue.Length = 0
        sbWValue.Append(strWValue)
        Return strWValue.Length
    End Function

    'iniファイルに値を書く（ファイル・セクションがなければ作成、他のキーはそのまま）
    Public Function WritePrivateProfileString(ByVal strWSection As String, ByVal strWKey As String, ByVal strWValue As String, ByVal strWFileName As String) As Integer
        ' The whole file is read, edited in memory and written back, so untouched keys and
        ' sections keep their lines.
        Dim lstWLines As New List(Of String)(Read_IniLines(strWFileName))
        Dim intWLine As Integer = Find_IniKey(lstWLines.ToArray, strWSection, strWKey)
        Dim intWSection As Integer

        Try
            If intWLine >= 0 Then
                ' An existing key's line is rewritten as strWKey=value, dropping any spacing it
                ' had.
                lstWLines(intWLine) = strWKey & "=" & strWValue
            Else
                intWSection = lstWLines.FindIndex(Function(s) s.Trim.Equals("[" & strWSection & "]", StringComparison.OrdinalIgnoreCase))
                If intWSection < 0 Then
                    ' A missing section is appended at the end of the file together with the one
                    ' key.
                    lstWLines.Add("[" & strWSection & "]")
                    lstWLines.Add(strWKey & "=" & strWValue)
                Else
                    'セクションの最後のキーの後に追加
                    intWLine = intWSection + 1
                    ' Walk to the next header or the end, then back over blank lines so the key
                    ' lands after the section's last non-blank line; for [ORCA], Port=5432, blank,
                    ' [KaniPass] the scan stops at 3, backs to 2 and inserts there, keeping the
                    ' blank before [KaniPass].
                    Do While intWLine < lstWLines.Count AndAlso Not lstWLines(intWLine).Trim.StartsWith("[")
                        intWLine += 1
                    Loop
                    Do While intWLine > intWSection + 1 AndAlso lstWLines(intWLine - 1).Trim.Length = 0
                        intWLine -= 1
                    Loop
                    lstWLines.Insert(intWLine, strWKey & "=" & strWValue)
                End If
            End If
            ' Returns 1 when the file is written and 0 on any exception, so callers test for 0.
            File.WriteAllLines(strWFileName, lstWLines, encWShiftJis)
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Private Function Read_IniLines(ByVal strWFileName As String) As String()
        ' A missing file reads as no lines, so reads get their default and a write creates the
        ' file.
        If File.Exists(strWFileName) = False Then
            Return New String() {}
        End If
        Return File.ReadAllLines(strWFileName, encWShiftJis)
    End Function

    'セクション内のキーの行番号（なければ -1）
    Private Function Find_IniKey(ByVal strWLines As String(), ByVal strWSection As String, ByVal strWKey As String) As Integer
        Dim blnWIn As Boolean = False
        Dim strWLine As String

        For intWLine As Integer = 0 To strWLines.Length - 1
            strWLine = strWLines(intWLine).Trim
            If strWLine.StartsWith("[") Then
                ' Every header line resets blnWIn, so lines before the first header or in other
                ' sections never match.
                blnWIn = strWLine.Equals("[" & strWSection & "]", StringComparison.OrdinalIgnoreCase)
            ElseIf blnWIn AndAlso strWLine.IndexOf("="c) > 0 Then
                If strWLine.Substring(0, strWLine.IndexOf("="c)).Trim.Equals(strWKey, StringComparison.OrdinalIgnoreCase) Then
                    Return intWLine
                End If
            End If
        Next
        Return -1
    End Function

    Public Function File_Found(ByVal strWFileName As String) As Boolean
        Return File.Exists(strWFileName)
    End Function

    'ログ出力（ファイル名は日、前月以前に書かれたファイルは新しく始める）
    Public Function Put_LogData_MonthInDay(ByVal strWDir As String, ByVal strWFileName As String, ByVal strWData As String, ByVal strWData2 As String) As Integer
        Dim strWFullName As String = Path.Combine(strWDir, strWFileName)
        Dim blnWAppend As Boolean

        Try
            Directory.CreateDirectory(strWDir)
            ' Appends only when the file was last written in the current year and month; otherwise
            ' it is overwritten, so a day-named file holds just this month's entries.
            blnWAppend = File.Exists(strWFullName) AndAlso File.GetLastWriteTime(strWFullName).ToString("yyyyMM") = Now.ToString("yyyyMM")
            Using sw As New StreamWriter(strWFullName, blnWAppend, encWShiftJis)
                sw.WriteLine(Now.ToString("yyyy\/MM\/dd HH:mm:ss") & "," & strWData & "," & strWData2)
            End Using
            Return 0
        Catch ex As Exception
            Return -1
        End Try
    End Function

    '指定秒数待つ（画面は応答できるまま）
    Public Function Sleep_Time(ByVal intWSecond As Integer) As Integer
        Dim datWEnd As DateTime = Now.AddSeconds(intWSecond)

        ' DoEvents lets the window paint and its events, clicks included, run during the wait; the
        ' 10 ms sleep stops the loop spinning. Zero or negative seconds return at once.
        Do While Now < datWEnd
            Application.DoEvents()
            System.Threading.Thread.Sleep(10)
        Loop
        Return 0
    End Function

    '日付＋日数（yyyy/MM/dd）
    Public Function Add_Day(ByVal strWDay As String, ByVal intWDays As Integer) As String
        ' Parsed with the current culture; the escaped slashes print literally whatever the
        ' culture's date separator.
        Return DateTime.Parse(strWDay).AddDays(intWDays).ToString("yyyy\/MM\/dd")
    End Function

    '開始コマンドライン
    Public Function Get_CommandLine() As String
        Return Command()
    End Function

End Module
