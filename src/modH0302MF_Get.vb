Imports Oracle.DataAccess.Client

''' <summary>
''' マスター表（店舗・仕入先・担当者・部門・帳合先）をコンボと名称表示用に読み込む
''' 各表は CD と NM の列（担当者は TENPO も）を持つ。
''' </summary>
Module modH0302MF_Get

    ''' <summary>
    ''' Each loader below assigns a new table to its field rather than refilling the old one, so a
    ''' reference taken before a reload keeps pointing at the old rows.
    ''' </summary>
    Public gdtbTENPO As New DataTable
    Public gdtbSIIRE As New DataTable
    Public gdtbTANTO As New DataTable
    Public gdtbBUMON As New DataTable
    Public gdtbTYOUAI As New DataTable

    Public Sub subMF_Index_Get_Tenpo()
        gdtbTENPO = fncMF_Get("SELECT CD, NM FROM TENPO WHERE KAISYA = :KAISYA ORDER BY CD")
    End Sub

    Public Sub subMF_Index_Get_Siire()
        gdtbSIIRE = fncMF_Get("SELECT CD, NM FROM SIIRE WHERE KAISYA = :KAISYA ORDER BY CD")
    End Sub

    Public Sub subMF_Index_Get_Tanto()
        gdtbTANTO = fncMF_Get("SELECT CD, NM, TENPO FROM TANTO WHERE KAISYA = :KAISYA ORDER BY CD")
    End Sub

    Public Sub subMF_Index_Get_Bumon()
        gdtbBUMON = fncMF_Get("SELECT CD, NM FROM BUMON WHERE KAISYA = :KAISYA ORDER BY CD")
    End Sub

    ''' <summary>
    ''' 帳合先は仕入先マスターの中から選ぶ。
    ''' </summary>
    Public Sub subMF_Index_Get_Tyouai()
        ' This reads the SIIRE table, so gdtbTYOUAI holds the same codes and names as gdtbSIIRE
        ' but as a separate table loaded by its own query.
        gdtbTYOUAI = fncMF_Get("SELECT CD, NM FROM SIIRE WHERE KAISYA = :KAISYA ORDER BY CD")
    End Sub

    Private Function fncMF_Get(ByVal strSQL As String) As DataTable
        Dim dtb As New DataTable
        ' Every SQL string passed in uses a single bind variable for the company, filled from
        ' gintIni会社, so each list holds only that company's rows.
        Using cmd As New OracleCommand(strSQL, gobjCommDB.mcnnMate)
            cmd.Parameters.Add("KAISYA", gintIni会社)
            Using adp As New OracleDataAdapter(cmd)
                adp.Fill(dtb)
            End Using
        End Using
        Return dtb
    End Function

    ''' <summary>
    ''' マスター表からコードの名称を返す。無ければ "未登録"。
    ''' </summary>
    Public Function fncGetNM_MyTable(ByVal dtb As DataTable, ByVal objCD As Object) As String
        ' The code goes through fncCheck_CLng, so Nothing, DBNull, blank or non-numeric input
        ' becomes 0, and "1,200" matches code 1200.
        Dim lngCD As Long = fncCheck_CLng(objCD)
        For Each row As DataRow In dtb.Rows
            ' The scan is linear and the first match wins; every CD must convert with CLng, and a
            ' DBNull CD would throw.
            If CLng(row("CD")) = lngCD Then Return row("NM").ToString()
        Next
        ' This is returned both when no row matches and when the table is empty.
        Return "未登録"
    End Function

End Module
