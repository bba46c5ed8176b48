Imports Oracle.DataAccess.Client

''****************************************************************************************************
''**
''** 機能　:  共通処理（設定ファイル・データベース・ＣＳＶ書出し・ログ・メッセージ）
''**
'' ***************************************************************************************************
Public Class clsCommDB

    ''' <summary>
    ''' Resolved against mstrPATH by both pfc共通開始 and psb共通終了, so mstrPATH must be set before either
    ''' is called.
    ''' </summary>
    Private Const mstrXML_FILE As String = "初期設定.xml"

    Public mstrPATH As String
    ''' <summary>
    ''' psb共通終了 serializes this same object back to the file, so changes that callers make to its
    ''' fields are what get saved.
    ''' </summary>
    Public Xml初期設定 As New clsXml初期設定
    ''' <summary>
    ''' One connection shared by every query method here; pfcDBOpen opens it with Xmlオラクル, and
    ''' pfcGetSysdate and FncGET_MSG need it open.
    ''' </summary>
    Public mcnnMate As New OracleConnection

    Public mstrLOG_Path As String
    Public mstrMs_Log As String

    ''' <summary>
    ''' Server date as yyyyMMdd and time as HHmmss, stored as integers, so 09:05:01 becomes 90501
    ''' because CInt drops the leading zero.
    ''' </summary>
    Public mintSYSDATE As Integer
    Public mintSYSDATE_Time As Integer

    ''' <summary>
    ''' Inputs to pfcCSV_Write_Main; mstrCSV_Write_Filter_Chk is the ending the chosen file name
    ''' must have, compared without regard to case.
    ''' </summary>
    Public mstrCSV_Write_Title As String
    Public mstrCSV_Write_Path As String
    Public mstrCSV_Write_Name As String
    Public mstrCSV_Write_Filter As String
    Public mstrCSV_Write_Filter_Chk As String
    Public mstrCSV_Write_File_Name As String
    ''' <summary>
    ''' Result of pfcCSV_Write_Main: 0 OK, 1 cancelled, 2 wrong extension; on a cancel
    ''' mstrCSV_Write_File_Name keeps its value from the previous call.
    ''' </summary>
    Public mintCSV_Write_Status As Integer

    Public mstrMsg_1 As String

    Private ReadOnly mxmlSerializer As New Xml.Serialization.XmlSerializer(GetType(clsXml初期設定))
    ''' <summary>
    ''' Set only by a successful read; psb共通終了 writes nothing while it is False.
    ''' </summary>
    Private mblnXml読込済 As Boolean

    '*** 開始処理：設定ファイルを読む（無い・読めない時は False）
    Public Function pfc共通開始(ByVal objForm As Object) As Boolean
        ' Any failure (missing file, unreadable or invalid XML) returns False, and Xml初期設定 keeps
        ' its previous object because the assignment never runs.
        Try
            Using stmXml As New FileStream(Path.Combine(mstrPATH, mstrXML_FILE), FileMode.Open, FileAccess.Read)
                Xml初期設定 = CType(mxmlSerializer.Deserialize(stmXml), clsXml初期設定)
            End Using
        Catch ex As Exception
            mblnXml読込済 = False
            Return False
        End Try
        ' Log settings are copied only after a good read; until then mstrMs_Log is Nothing, which
        ' compares unequal to "1", so psbログ出力 writes nothing.
        mstrLOG_Path = Xml初期設定.XmlLOG_PATH
        mstrMs_Log = Xml初期設定.XmlLOG
        mblnXml読込済 = True
        Return True
    End Function

    '*** 終了処理：読めた設定（担当者・担当Level・最終ＣＳＶフォルダ等）を設定ファイルへ書き戻す（ＤＢ接続できなかった時は書き戻さない）
    Public Sub psb共通終了()
        If Not mblnXml読込済 Then
            Exit Sub
        End If
        ' FileMode.Create truncates the file and rewrites all of it from Xml初期設定.
        Using stmXml As New FileStream(Path.Combine(mstrPATH, mstrXML_FILE), FileMode.Create)
            mxmlSerializer.Serialize(stmXml, Xml初期設定)
        End Using
    End Sub

    Public Function pfcDBOpen() As Boolean
        Try
            mcnnMate.ConnectionString = Xml初期設定.Xmlオラクル
            mcnnMate.Open()
            Return True
        Catch ex As Exception
            psbログ出力("pfcDBOpen," & ex.Message)
            ' Clearing the flag stops psb共通終了 from writing the settings back after a failed
            ' connection, so the file stays exactly as it was read.
            mblnXml読込済 = False
            Return False
        End Try
    End Function

    '*** データベースサーバの日付・時刻
    Public Sub pfcGetSysdate()
        Dim dtb As New DataTable
        ' Date and time come from the database server's CURRENT_TIMESTAMP in one row, not from the
        ' local clock; no exception is caught, so a closed connection surfaces to the caller.
        Dim cmd As New OracleCommand("SELECT TO_CHAR(CURRENT_TIMESTAMP,'YYYYMMDD') AS YMD, TO_CHAR(CURRENT_TIMESTAMP,'HH24MISS') AS HMS FROM DUAL", mcnnMate)
        Call New OracleDataAdapter(cmd).Fill(dtb)
        mintSYSDATE = CInt(dtb.Rows(0)("YMD"))
        mintSYSDATE_Time = CInt(dtb.Rows(0)("HMS"))
    End Sub

    '*** ファイル指定（０＝ＯＫ／１＝キャンセル／２＝拡張子が違う）
    Public Sub pfcCSV_Write_Main()
        Using dlg As New SaveFileDialog
            dlg.Title = mstrCSV_Write_Title
            dlg.InitialDirectory = mstrCSV_Write_Path
            dlg.FileName = mstrCSV_Write_Name
            dlg.Filter = mstrCSV_Write_Filter
            ' Any result other than OK, including closing the dialog, is reported as 1.
            If dlg.ShowDialog() <> DialogResult.OK Then
                mintCSV_Write_Status = 1
                Exit Sub
            End If
            mstrCSV_Write_File_Name = dlg.FileName
        End Using
        ' With Filter_Chk ".csv", the name "OUT.CSV" gives 0 and "out.txt" gives 2; the chosen
        ' name is stored in both cases.
        If mstrCSV_Write_File_Name.EndsWith(mstrCSV_Write_Filter_Chk, StringComparison.OrdinalIgnoreCase) Then
            mintCSV_Write_Status = 0
        Else
            mintCSV_Write_Status = 2
        End If
    End Sub

    '*** １行書出し（blnAppend = False で新規ファイル）
    Public Function pfcCSV_Write_Item(ByVal strPGMID As String, ByVal blnAppend As Boolean, ByVal strText As String) As Boolean
        Try
            ' Each call opens the file, writes one CRLF-terminated Shift_JIS line and closes it;
            ' blnAppend False creates or truncates the file, and True appends to it.
            Using sw As New StreamWriter(mstrCSV_Write_File_Name, blnAppend, Text.Encoding.GetEncoding("Shift_JIS"))
                sw.NewLine = vbCrLf
                sw.WriteLine(strText)
            End Using
            Return True
        Catch ex As IOException
            psbログ出力(strPGMID & ",pfcCSV_Write_Item," & ex.Message)
            Return False
        End Try
    End Function

    '*** ログ出力（設定 XmlLOG = 1 の時）
    Public Sub psbログ出力(ByVal strText As String)
        If mstrMs_Log <> "1" Then
            Exit Sub
        End If
        ' Writes one file per day, named LOG plus yyyyMMdd plus .txt, in mstrLOG_Path, and puts
        ' the local time before each line.
        File.AppendAllText(Path.Combine(mstrLOG_Path, "LOG" & Format(Now, "yyyyMMdd") & ".txt"),
                           Format(Now, "yyyy/MM/dd HH:mm:ss") & "," & strText & vbCrLf, Text.Encoding.GetEncoding("Shift_JIS"))
    End Sub

    '*** メッセージ取得
    Public Function FncGET_MSG(ByVal intKBN As Integer, ByVal intNO As Integer) As Boolean
        Dim dtb As New DataTable
        Dim cmd As New OracleCommand("SELECT MSG_1 FROM MESSAGE WHERE MSG_KBN = :KBN AND MSG_NO = :NO", mcnnMate)
        cmd.Parameters.Add(New OracleParameter("KBN", intKBN))
        cmd.Parameters.Add(New OracleParameter("NO", intNO))
        Try
            Call New OracleDataAdapter(cmd).Fill(dtb)
        Catch ex As Exception
            psbログ出力("FncGET_MSG," & ex.Message)
            Return False
        End Try
        ' When no row matches, returns False and leaves mstrMsg_1 at its previous value.
        If dtb.Rows.Count = 0 Then
            Return False
        End If
        mstrMsg_1 = dtb.Rows(0)("MSG_1").ToString
        Return True
    End Function

End Class
