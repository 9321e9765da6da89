''' <summary>
''' Keeps the ORCA connection settings and patient-number length in module fields shared with other
''' modules and forms, and moves them to and from the [ORCA] section of an ini file named after the
''' program and placed beside it. Get_Sys_ORCA2 fills every field, with defaults for missing keys,
''' and Put_Sys_ORCA2 writes each back as its own key. Patient numbers are zero-padded, and yyyymmdd
''' days are turned into era notation from a newest-first table.
''' </summary>
Module basORCA

    '選択された患者番号（フォーム間の受け渡し）
    Public strNowORCAkanjyaCode As String = ""

    'ORCAデータベース接続設定
    Public strORCAIPAddress As String = ""
    Public strORCAPort As String = ""
    Public strORCADBName As String = ""
    Public strORCAUser As String = ""
    Public strORCAPassword As String = ""

    '患者番号桁数
    Public intORCAKanjyaKeta As Integer = 5

    '元号の開始日・略号・開始年（新しい順）
    Private ReadOnly strWGengoStart As String() = {"20190501", "19890108", "19261225", "19120730", "18680908"}
    ''' <summary>
    ''' The three arrays are parallel and newest first, which the conversion loop relies on to pick
    ''' the latest era a day has reached.
    ''' </summary>
    Private ReadOnly strWGengoName As String() = {"R", "H", "S", "T", "M"}
    Private ReadOnly intWGengoYear As Integer() = {2019, 1989, 1926, 1912, 1868}

    '入力された患者番号を ORCA の桁数にゼロ埋め
    Public Function Create_OrcaKanjyaCode(ByVal strWCode As String) As String
        ' PadLeft only lengthens: "12" with 5 digits gives "00012", and a longer input is returned
        ' whole.
        Return strWCode.Trim.PadLeft(intORCAKanjyaKeta, "0"c)
    End Function

    'yyyymmdd を和暦（例 S45.04.01）に変換
    Public Function Convert_ORCADate_Wareki2(ByVal strWDay As String) As String
        If strWDay.Length <> 8 OrElse IsNumeric(strWDay) = False Then
            Return ""
        End If

        For intWCount As Integer = 0 To strWGengoStart.Length - 1
            ' Ordinal comparison orders 8-digit yyyymmdd strings by date. A day in 2019 before
            ' 0501 misses R, matches H and gives year 2019 - 1989 + 1 = 31; days before the last
            ' start date give "".
            If String.CompareOrdinal(strWDay, strWGengoStart(intWCount)) >= 0 Then
                Return strWGengoName(intWCount) & (Integer.Parse(strWDay.Substring(0, 4)) - intWGengoYear(intWCount) + 1).ToString("00") & _
                       "." & strWDay.Substring(4, 2) & "." & strWDay.Substring(6, 2)
            End If
        Next
        Return ""
    End Function

    Public Function Get_IniFileName() As String
        Return basNetKyoutuu.Get_AppPath2() & "\" & basNetKyoutuu.Get_AppExeName2() & ".ini"
    End Function

    'ORCAデータベース接続設定の読み込み
    Public Function Get_Sys_ORCA2() As Integer
        Dim ret As Integer
        Dim buf As New System.Text.StringBuilder
        buf.Capacity = 256
        Dim iniFileName As String = Get_IniFileName()

        ret = basNetKyoutuu.GetPrivateProfileString("ORCA", "IPAddress", "", buf, buf.Capacity, iniFileName)
        strORCAIPAddress = buf.ToString
        ret = basNetKyoutuu.GetPrivateProfileString("ORCA", "Port", "5432", buf, buf.Capacity, iniFileName)
        strORCAPort = buf.ToString
        ret = basNetKyoutuu.GetPrivateProfileString("ORCA", "DBName", "orca", buf, buf.Capacity, iniFileName)
        strORCADBName = buf.ToString
        ret = basNetKyoutuu.GetPrivateProfileString("ORCA", "User", "orca", buf, buf.Capacity, iniFileName)
        strORCAUser = buf.ToString
        ret = basNetKyoutuu.GetPrivateProfileString("ORCA", "Password", "", buf, buf.Capacity, iniFileName)
        strORCAPassword = buf.ToString
        ret = basNetKyoutuu.GetPrivateProfileString("ORCA", "KanjyaKeta", "5", buf, buf.Capacity, iniFileName)
        ' A value that is not an integer falls back to 5 digits.
        If Integer.TryParse(buf.ToString, intORCAKanjyaKeta) = False Then
            intORCAKanjyaKeta = 5
        End If

        Return 0
    End Function

    'ORCAデータベース接続設定の保存
    Public Function Put_Sys_ORCA2() As Integer
        Dim ret As Integer
        Dim iniFileName As String = Get_IniFileName()

        ret = basNetKyoutuu.WritePrivateProfileString("ORCA", "IPAddress", strORCAIPAddress, iniFileName)
        ret = basNetKyoutuu.WritePrivateProfileString("ORCA", "Port", strORCAPort, iniFileName)
        ret = basNetKyoutuu.WritePrivateProfileString("ORCA", "DBName", strORCADBName, iniFileName)
        ret = basNetKyoutuu.WritePrivateProfileString("ORCA", "User", strORCAUser, iniFileName)
        ret = basNetKyoutuu.WritePrivateProfileString("ORCA", "Password", strORCAPassword, iniFileName)
        ret = basNetKyoutuu.WritePrivateProfileString("ORCA", "KanjyaKeta", intORCAKanjyaKeta.ToString, iniFileName)
        ' ret holds only the last write's result, that of the KanjyaKeta key.
        If ret = 0 Then
            Return -1
        End If
        Return 0
    End Function

End Module
