''' <summary>
''' Each function builds the full path of an .ini file, named by basNetKyoutuu.Get_AppExeName2 and
''' placed in the startup folder, then returns 0.
''' </summary>
Module basORCA_TeikiSyoho_Copy

    Public Function Get_Sys() As Integer
        Dim iniFullFileName As String
        iniFullFileName = System.Windows.Forms.Application.StartupPath
        ' A backslash is added only when the startup path lacks one, so the separator is never
        ' doubled.
        If iniFullFileName.EndsWith("\") = False Then iniFullFileName += "\"
        iniFullFileName += basNetKyoutuu.Get_AppExeName2 + ".ini"
        Return 0
    End Function

    Public Function Put_Sys() As Integer
        Dim iniFullFileName As String
        iniFullFileName = System.Windows.Forms.Application.StartupPath
        If iniFullFileName.EndsWith("\") = False Then iniFullFileName += "\"
        iniFullFileName += basNetKyoutuu.Get_AppExeName2 + ".ini"
        Return 0
    End Function

End Module
