Option Strict On

Module basLogWrite

    Public intDBSelect As Integer


    ''' <summary>
    ''' Passes both strings to Put_LogData_MonthInDay with a log-folder CSV named by day of month
    ''' (the 5th gives "05.csv"). An empty strWData writes nothing, and the function always returns
    ''' 0.
    ''' </summary>
    Public Function Write_LogData(ByVal strWData As String, ByVal strWData2 As String) As Integer
        Dim dir As String = basNetKyoutuu.Get_AppPath2() & "\log"
        Dim filename As String = System.DateTime.Today.Day.ToString("00")

        If strWData.Length > 0 Then
            basNetKyoutuu.Put_LogData_MonthInDay(dir, filename & ".csv", strWData, strWData2)
        End If
        Write_LogData = 0
    End Function
End Module
