Imports Oracle.DataAccess.Client

''****************************************************************************************************
''**
''** 機能　:  メーカマスタ（MAKER）アクセス
''**
'' ***************************************************************************************************
Public Class clsMAKER

    ''' <summary>
    ''' Not set by this class; whoever calls it must assign an open connection before any of the
    ''' three queries runs.
    ''' </summary>
    Public mcnnMate As OracleConnection
    ''' <summary>
    ''' Separate clsCommDB used only for psbログ出力; its mstrMs_Log starts as Nothing, so it logs
    ''' nothing until its log fields are set.
    ''' </summary>
    Public mobjcommDB As New clsCommDB.clsCommDB

    Public mintKaisya As Integer
    Public mintCd As Integer
    Public mstrMaker_Name As String

    Public mDBTable As DataTable

    '*** コンボ用一覧（CD、CDNM、NM）をコード順に
    Public Sub fncSQL_DataTable_DataGridIndex_Get(ByVal dtb As DataTable)
        ' CDNM pads the code to four digits, e.g. CD 15 with NM ホンダ gives "0015 ホンダ"; rows whose
        ' CD is null are left out.
        Dim cmd As New OracleCommand("SELECT CD, TO_CHAR(CD,'FM0000') || ' ' || NM AS CDNM, NM FROM MAKER" &
                                     " WHERE KAISYA = :KAISYA AND CD IS NOT NULL ORDER BY CD", mcnnMate)
        cmd.Parameters.Add(New OracleParameter("KAISYA", mintKaisya))
        ' Clearing first lets the caller refill the same table on each call instead of piling up
        ' rows.
        dtb.Clear()
        Call New OracleDataAdapter(cmd).Fill(dtb)
    End Sub

    '*** SQL実行（結果は mDBTable）
    Public Function fncSQL_DataTable_EXEC(ByVal strSQL As String) As Boolean
        mDBTable = New DataTable
        Try
            ' Runs the SQL as given, with no parameters; on failure mDBTable is left as a new,
            ' empty table.
            Call New OracleDataAdapter(New OracleCommand(strSQL, mcnnMate)).Fill(mDBTable)
            Return True
        Catch ex As Exception
            mobjcommDB.psbログ出力("clsMAKER,fncSQL_DataTable_EXEC," & ex.Message)
            Return False
        End Try
    End Function

    '*** メーカ名取得（無い時は空）
    Public Sub fncMaker_Check()
        Dim dtb As New DataTable
        Dim cmd As New OracleCommand("SELECT NM FROM MAKER WHERE KAISYA = :KAISYA AND CD = :CD", mcnnMate)
        cmd.Parameters.Add(New OracleParameter("KAISYA", mintKaisya))
        cmd.Parameters.Add(New OracleParameter("CD", mintCd))
        Call New OracleDataAdapter(cmd).Fill(dtb)
        ' An unknown code sets an empty name, which callers can test for "not found".
        If dtb.Rows.Count = 0 Then
            mstrMaker_Name = ""
        Else
            mstrMaker_Name = dtb.Rows(0)("NM").ToString
        End If
    End Sub

End Class
