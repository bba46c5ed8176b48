' Lists rows of the MAKER table for one company in a grid, filtered by a code range and optionally
' by a LIKE match on code or name, then lets the user pick a row, print, write a PDF or export CSV
' through function keys. Load opens or adopts an Oracle connection and copies settings into
' globals, mfrm_load_sub sets defaults and the range controls, and Shown configures the key panel
' and runs the first query. Each search rebuilds the SQL in subNewSQL_Set and subEdit_Selection
' and runs it in fcGet_Exec, which keeps the result in gDBTable for both the grid and the CSV
' export. Fkey holds the enabled key flags and is handed to the panel by subFkey_Function after
' every state change. A chosen row is returned through mlngOutCD, mstrOutNM and mblnOutFlag.
Option Strict Off
Option Explicit On

Imports clsMAKER
Imports cntFkeyPanel86.cntFkeyPanel86

Imports Oracle.DataAccess.Client

''' <summary>
''' The Public In fields, mudtItemNM and mcnnMate are read during Load and Shown, so they take
''' effect only if assigned before the form is shown; the Out fields are filled when a row is
''' chosen.
''' </summary>
Public Class mFrmMAKER_OUT

    ''' <summary>
    ''' Stays closed unless an open connection is assigned before Load; in that case Load shares it
    ''' instead of opening one, and FormClosed leaves it open.
    ''' </summary>
    Public mcnnMate As New OracleConnection
    Dim mcmdMate As New OracleCommand

    ''****************************************************************************************************
    ''**
    ''** 機能　:  開始処理
    ''**
    ''**
    '' ***************************************************************************************************
    Public mintInMode As Integer = 0
    ''' <summary>
    ''' Zero at load time means no inputs were supplied, so mfrm_load_sub fills in defaults; any
    ''' other value means mintInMode, mintInKaisya and mblnIn有効 are taken as given.
    ''' </summary>
    Public mintInMaster As Integer
    ''' <summary>
    ''' Company code placed in the KAISYA condition of every list query; the combo list and the name
    ''' lookups use gintIni会社 instead.
    ''' </summary>
    Public mintInKaisya As Integer
    ''' <summary>
    ''' Indexed by item number; entries 2 to 5 decide whether CD, NM, KANA and OYACD are selected
    ''' and shown, and the array is copied into mbln有効 before each query.
    ''' </summary>
    Public mblnIn有効(50) As Boolean
    Public mblnInCond1_Flag As Boolean
    Public mstrInCond1_Name As String
    Public mlngInCond1_From As Long
    Public mlngInCond1_To As Long
    Public mblnInCond2_Flag As Boolean
    Public mstrInCond2_Name As String
    Public mlngInCond2_From As Long
    Public mlngInCond2_To As Long
    Public mlngInCd As Long

    Public mbln選択 As Boolean = False
    ''' <summary>
    ''' Set True when a row is chosen and False when F1 closes the form. With mintInMode 0 a choice
    ''' closes the form; in other modes F12 is never enabled, while double-click and Enter still
    ''' fill the outputs and leave the form open.
    ''' </summary>
    Public mblnOutFlag As Boolean

    Public mlngOutCond1 As Long
    Public mlngOutCond2 As Long
    Public mlngOutCD As Long
    Public mstrOutNM As String

    Dim mbln有効(50) As Boolean
    Dim mstrCD As String

    '***** 検索処理関連
    Dim mintSearchMode As Integer
    ''' <summary>
    ''' Search text with its % wildcards for code search and name search; only the one matching the
    ''' checked method goes into the SQL.
    ''' </summary>
    Dim mstrSearch1 As String
    Dim mstrSearch2 As String


    '***** SQL文
    Dim mstrSQL As String
    ''' <summary>
    ''' mstrSQL is the full statement run by fcGet_Exec; Main holds SELECT through the range
    ''' condition, Where the optional search filter, Order the ORDER BY.
    ''' </summary>
    Dim mstrSQL_Main As String
    Dim mstrSQL_Where As String
    Dim mstrSQL_Order As String

    '*** DataGridView用 Manage
    Dim mAryList As ArrayList
    ''' <summary>
    ''' False until subDataGrid_Set_9 builds the columns; Shown clears it so the first query builds
    ''' them, and later queries reuse them.
    ''' </summary>
    Dim blnDataGrid_set As Boolean
    ''' <summary>
    ''' Code range of the current query, read from txtinPnl1_F and txtinPnl1_T in subNewSQL_Set; 0
    ''' to 999999999 covers every nine-digit code.
    ''' </summary>
    Dim mintCD_From As Integer
    Dim mintCD_To As Integer

    ''Ｆキーファンクション制御値定数定義    mstrPGMID 　は全画面共通　クラス CNTCOMMON 関連
    Dim Fkey(24) As Boolean

    ''' <summary>
    ''' Each value is the key number, which is also the index into Fkey and into the panel arrays
    ''' and the number passed to cntFkey_Down.
    ''' </summary>
    Const F終了 As Integer = 1
    Const F中止 As Integer = 3
    Const F印刷 As Integer = 5
    Const F即印刷 As Integer = 6
    Const FＰＤＦ As Integer = 7
    Const FＣＳＶ As Integer = 8

    Const F検索 As Integer = 11
    Const F選択 As Integer = 12

    Const mstrPGMID As String = "FrmMAKER_OUT"

    ''' <summary>
    ''' Labels by item number 1 to 5, used for the grid headers, the From label and the CSV title
    ''' line; if entry 2 is still empty when the grid is first built, subIDNM fills all five.
    ''' </summary>
    Public mudtItemNM(5) As String

    ''****************************************************************************************************
    ''**
    ''** 機能　: フォーム終了
    ''**
    ''**
    '' ***************************************************************************************************
    Private Sub mFrmMAKER_OUT_FormClosed(sender As Object,
                                         e As FormClosedEventArgs) _
                                         Handles MyBase.FormClosed

        ' Operator, level and the last CSV folder are assigned back into the XML settings object
        ' before the common end routine; the CSV folder may have changed in subＣＳＶ書出処理.
        gobjCommDB.Xml初期設定.Xml担当者 = Format(glngIni担当者, "00000")
        gobjCommDB.Xml初期設定.Xml担当Level = Format(gintIni担当Level, "0")

        gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast = gstrIniCSV_WRITE_PATHLast

        gobjCommDB.psb共通終了()

        ' blnDBOpen is True only when Load opened the connection itself, so a connection handed in
        ' through mcnnMate is not closed here.
        If blnDBOpen = True Then
            gobjCommDB.mcnnMate.Close()
        End If


    End Sub

    ''****************************************************************************************************
    ''**
    ''** 機能　: フォームロード
    ''**
    ''**
    '' ***************************************************************************************************
    Private Sub mfrm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The version text is later appended to the title.
        gstrVER = "Ver " + Me.ProductVersion
        gstrPGMID = mstrPGMID
        gstrAPL_PATH = Application.StartupPath
        gobjCommDB.mstrPATH = gstrAPL_PATH

        ' If startup or the DB connection fails, the form is closed and Load returns early,
        ' skipping mfrm_load_sub.
        If gobjCommDB.pfc共通開始(Nothing) = False Then
            MsgBox("プログラム開始できませんでした。強制終了いたします。")
            Me.Close()
            Exit Sub
        End If

        ' A closed mcnnMate means none was handed in, so the common object opens its own and
        ' FormClosed will close it; an open one is given to gobjCommDB and blnDBOpen stays False.
        If (mcnnMate.State = ConnectionState.Closed) Then
            If gobjCommDB.pfcDBOpen = False Then
                MsgBox("データベースに接続できませんでした。強制終了いたします。")
                Me.Close()
                Exit Sub
            End If
            blnDBOpen = True
        Else
            gobjCommDB.mcnnMate = mcnnMate
            blnDBOpen = False
        End If
        ' gobjMAKER and its inner common object run the list query, the combo fill and the name
        ' lookups, so they must share the connection chosen above before any of those calls.
        gobjMAKER.mcnnMate = gobjCommDB.mcnnMate
        gobjMAKER.mobjcommDB.mcnnMate = gobjCommDB.mcnnMate

        ' The log path and log setting are passed on so gobjMAKER logs to the same place.
        gobjMAKER.mobjcommDB.mstrLOG_Path = gobjCommDB.mstrLOG_Path
        gobjMAKER.mobjcommDB.mstrMs_Log = gobjCommDB.mstrMs_Log

        '***** システム日付取得
        gobjCommDB.pfcGetSysdate()
        ' Start date and time are taken from the database clock read just above.
        gintSTART_Date = gobjCommDB.mintSYSDATE
        gintSTART_Time = gobjCommDB.mintSYSDATE_Time


        '** Xmlファイルから環境情報を取得
        gintIni会社 = gobjCommDB.Xml初期設定.Xml会社
        gintIni店舗 = gobjCommDB.Xml初期設定.Xml店舗
        gstrIni名称 = gobjCommDB.Xml初期設定.Xml名称
        gintIni端末 = gobjCommDB.Xml初期設定.Xml端末
        gstrIni端末名称 = gobjCommDB.Xml初期設定.Xml端末名称
        glngIni担当者 = gobjCommDB.Xml初期設定.Xml担当者
        gintInt複数起動 = gobjCommDB.Xml初期設定.Xml複数起動
        gstrIniオラクル = gobjCommDB.Xml初期設定.Xmlオラクル

        '*** EXCEL読込ファイルパス
        gstrIniCSV_READ_PATH = gobjCommDB.Xml初期設定.XmlCSV_READ_PATH
        gstrIniCSV_READ_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_READ_PATHLast
        gintIniCSV_READ_Last = gobjCommDB.Xml初期設定.XmlCSV_READ_Last

        '*** EXCEL書込ファイルパス
        gstrIniCSV_WRITE_PATH = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATH
        gstrIniCSV_WRITE_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast
        gintIniCSV_WRITE_Last = gobjCommDB.Xml初期設定.XmlCSV_WRITE_Last

        gstrIniEXCEL_PATH = gobjCommDB.Xml初期設定.XmlEXCEL_PATH
        gstrIniPDF_PATH = gobjCommDB.Xml初期設定.XmlPDF_PATH

        gstrIniLOG_PATH = gobjCommDB.Xml初期設定.XmlLOG_PATH
        gstrIniLOG = gobjCommDB.Xml初期設定.XmlLOG

        gintIni端末Level = gobjCommDB.Xml初期設定.Xml端末Level
        gintIni担当Level = gobjCommDB.Xml初期設定.Xml担当Level

        '*** メンテナンス用モード(1=メンテナンス実行中 0=通常)
        gintIniメンテMode = gobjCommDB.Xml初期設定.XmlメンテMode

        '*** ２０１７／０４／２６   実行チェック機能追加
        gblnIni実行chk = gobjCommDB.Xml初期設定.Xml実行チェック

        gintIniSuperPassWord = gobjCommDB.Xml初期設定.XmlSuperPassWord
        gintIniPrintNo = gobjCommDB.Xml初期設定.XmlPrintNo
        gintIni検索 = gobjCommDB.Xml初期設定.Xml検索

        '*** ２０１７／４／２６   複数ページ処理中の移動ページ数指定システム（保留）
        gintIniTotalPage = gobjCommDB.Xml初期設定.XmlTotalPage

        ' Reached only when both startup and the connection succeeded.
        mfrm_load_sub()


    End Sub

    '*** 初期処理
    ''****************************************************************************************************
    ''**
    ''** 機能　: フォームロード時初期処理
    ''**
    ''**
    '' ***************************************************************************************************
    Private Sub mfrm_load_sub()

        Dim inti As Integer

        '*** デバック用
        If mintInMaster = 0 Then
            ' Defaults used when mintInMaster was left at 0: master 9, mode 1, the startup
            ' company, every column flag on and a full code range for condition 1.
            mintInMaster = 9
            mintInMode = 1
            mintInKaisya = gintIni会社
            ' Index 0 is never set; only 2 to 5 are read later.
            For inti = 1 To 50
                mblnIn有効(inti) = True
            Next
            mblnInCond1_Flag = True
            mstrInCond1_Name = "メーカ:"
            mlngInCond1_From = 0
            mlngInCond1_To = 999999999

            mblnInCond2_Flag = False

        End If


        With Me
            ' With the title-bar buttons removed, F1 is the on-screen way to close.
            .ControlBox = False
            .Text = " "

            .SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide

            ' KeyPreview lets mfrm_KeyDown see function keys before the focused control does.
            .KeyPreview = True
            .StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            .MaximizeBox = False
            .MinimizeBox = False

            .FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        End With

        With dgvBody
            .AllowUserToResizeRows = False
            .RowHeadersWidth = 21
            .RowHeadersVisible = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AlternatingRowsDefaultCellStyle.BackColor = Color.LightCyan

        End With

        ' Start with the whole code range; subNewSQL_Set reads it back from the text boxes.
        mintCD_From = 0
        mintCD_To = 999999999

        lblinPnl1_1.Visible = True
        ' subIDNM has not run yet at this point, so the label shows コード unless entry 2 was preset.
        If mudtItemNM(2) = Nothing Then
            lblinPnl1_1.Text = "コード"
        Else
            lblinPnl1_1.Text = mudtItemNM(2)
        End If

        lblinPnl1_F.Text = ""
        lblinPnl1_T.Text = ""

        lblinPnl1_mark.Visible = True

        txtinPnl1_F.Visible = True
        ' An Integer is assigned to Text, converted under Option Strict Off.
        txtinPnl1_F.Text = mintCD_From
        txtinPnl1_F.NnsMaxByte = 9
        txtinPnl1_F.MaxLength = 9
        txtinPnl1_T.Visible = True
        txtinPnl1_T.Text = mintCD_To
        txtinPnl1_T.NnsMaxByte = 9
        txtinPnl1_T.MaxLength = 9

        ' gdtbMAKER must be filled before subSETcob binds both combos to it.
        subGetMAKERNM() '******** 2011/07/05 追加

        subSETcob() '******** 2011/07/05 追加

        ' Mode 0 is the search-and-select use; any other value gets the output title.
        If mintInMode = 0 Then
            lblTITLE.Text = "メーカマスタ検索（　一覧表示　）" &
                            "(" & gstrVER & ")"
        Else
            lblTITLE.Text = "メーカマスタ出力処理" &
                            "(" & gstrVER & ")"
        End If

        ' Start with the grid hidden and F3 and F12 off; Shown then runs the first query.
        subChangeState(0)

    End Sub

    ''****************************************************************************************************
    ''**
    ''** 機能　: フォーム表示後初期処理
    ''**
    ''**
    '' ***************************************************************************************************
    Private Sub mfrm_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        '** ファンクションボタン表示制御初期化
        CntFP.mcntFP_Init()

        CntFP.mcntFPintF_FUNC(0) = True

        '***** 1:終了

        CntFP.mcntFPintF_FUNC(F終了) = True
        CntFP.mcntFPstrL_NAME(F終了) = "F1"
        CntFP.mcntFPstrB_NAME(F終了) = "終了"
        CntFP.mcntFPcolBColor(F終了) = System.Drawing.Color.LightCoral
        CntFP.mcntFPcolFColor(F終了) = System.Drawing.Color.Black

        '***** 3:中止
        CntFP.mcntFPintF_FUNC(F中止) = False
        CntFP.mcntFPstrL_NAME(F中止) = "F3"
        CntFP.mcntFPstrB_NAME(F中止) = "中止"
        CntFP.mcntFPcolBColor(F中止) = System.Drawing.Color.LightPink
        CntFP.mcntFPcolFColor(F中止) = System.Drawing.Color.Red

        '***** 5:表示

        CntFP.mcntFPintF_FUNC(F印刷) = True
        ' F5 is labelled 表示 and opens the report form with print type 1.
        CntFP.mcntFPstrL_NAME(F印刷) = "F5"
        CntFP.mcntFPstrB_NAME(F印刷) = "表示"
        CntFP.mcntFPcolBColor(F印刷) = System.Drawing.Color.LightGray
        CntFP.mcntFPcolFColor(F印刷) = System.Drawing.Color.Black

        '***** 6:即印字

        CntFP.mcntFPintF_FUNC(F即印刷) = True
        CntFP.mcntFPstrL_NAME(F即印刷) = "F6"
        CntFP.mcntFPstrB_NAME(F即印刷) = "即印字"
        CntFP.mcntFPcolBColor(F即印刷) = System.Drawing.Color.LightGray
        CntFP.mcntFPcolFColor(F即印刷) = System.Drawing.Color.Black

        '***** 7:ＰＤＦ

        CntFP.mcntFPintF_FUNC(FＰＤＦ) = True
        CntFP.mcntFPstrL_NAME(FＰＤＦ) = "F7"
        CntFP.mcntFPstrB_NAME(FＰＤＦ) = "ＰＤＦ"
        CntFP.mcntFPcolBColor(FＰＤＦ) = System.Drawing.Color.LightGray
        CntFP.mcntFPcolFColor(FＰＤＦ) = System.Drawing.Color.Black
        '***** 8:ＣＳＶ

        CntFP.mcntFPintF_FUNC(FＣＳＶ) = True
        CntFP.mcntFPstrL_NAME(FＣＳＶ) = "F8"
        CntFP.mcntFPstrB_NAME(FＣＳＶ) = "ＣＳＶ"
        CntFP.mcntFPcolBColor(FＣＳＶ) = System.Drawing.Color.LightGray
        CntFP.mcntFPcolFColor(FＣＳＶ) = System.Drawing.Color.Black

        '***** 11:検索

        CntFP.mcntFPintF_FUNC(F検索) = True
        CntFP.mcntFPstrL_NAME(F検索) = "F11"
        CntFP.mcntFPstrB_NAME(F検索) = "検索"
        CntFP.mcntFPcolBColor(F検索) = System.Drawing.Color.LightGray
        CntFP.mcntFPcolFColor(F検索) = System.Drawing.Color.Black

        '***** 12:選択
        CntFP.mcntFPintF_FUNC(F選択) = False
        CntFP.mcntFPstrL_NAME(F選択) = "F12"
        CntFP.mcntFPstrB_NAME(F選択) = "選択"
        CntFP.mcntFPcolBColor(F選択) = System.Drawing.Color.WhiteSmoke
        CntFP.mcntFPcolFColor(F選択) = System.Drawing.Color.DarkGreen

        ' Taken after all flags are set; from here on state changes edit Fkey and subFkey_Function
        ' passes it back to the panel.
        Fkey = CntFP.mcntFPintF_FUNC

        CntFP.cntsubFP_Disp(1)                         '*** ファンクションボタン表示制御

        '** 初期処理
        subNewSQL_Set(mintInMaster)

        ' Cleared so the first fcGet_Exec builds the grid columns.
        blnDataGrid_set = False

        '** イベント
        AddHandler txtinPnl1_T.MouseClick, AddressOf subTextBox_MouseClick
        ' Clicking either range box selects its whole text.
        AddHandler txtinPnl1_F.MouseClick, AddressOf subTextBox_MouseClick

        ' The list is loaded at once; with no rows or a failed query, focus goes to the search box
        ' instead.
        If fcGet_Exec() Then
            subChangeState(1)
            dgvBody.Select()
            ' fcGet_Exec returns True only with at least one row, so row 0 exists here.
            dgvBody.Rows(0).Cells(0).Selected = True

        Else
            NnsTxtSearch.Focus()
        End If

    End Sub

    ''****************************************************************************************************
    ''**
    ''** 機能　: フォーム　ファンクションキー 制御処理
    ''**
    ''**
    '' ***************************************************************************************************
    Private Sub subFkey_Function()

        '** ファンクションボタン表示制御初期化
        CntFP.mcntFPintF_FUNC = Fkey

        CntFP.cntsubFP_Disp(1)                         '*** ファンクションボタン表示制御

    End Sub

    ''****************************************************************************************************
    ''**
    ''** 機能　: PKEY検出
    ''**
    ''**
    '' ***************************************************************************************************
    Private Sub mfrm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        '_      F1      F2      F3      F4      F5      F6      F7      F8      F9     F10     F11     F12　      
        '       112     113     114     115     116     117     118     119     120     121     122     123
        If e.KeyCode >= Keys.F1 And e.KeyCode <= Keys.F24 Then
            ' F1 through F24 are consecutive key codes, so counting from F1 gives function
            ' numbers 1 through 24. These match the F constants and the Fkey indices.
            CntFP.cntFkey_Down_Chk(e.KeyCode - Keys.F1 + 1)
        End If

    End Sub

    ''****************************************************************************************************
    ''**
    ''** 機能　: Pキー検出線処理
    ''**
    ''**
    '' ***************************************************************************************************
    Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down
        ' The panel is published in gcntFP, and its progress bar and message are cleared before
        ' the chosen action runs.
        gcntFP = CntFP

        CntFP.mcntFPintPbar(1) = 0
        CntFP.cntsubFP_Disp(6)                          '*** プロォグレスバー表示制御
        CntFP.mcntFPstrMsg = " "
        CntFP.cntsubFP_Disp(5)
        ' Labels are copied to gudtItemNM, which fncCSV_Write_Title reads for the CSV header.
        gudtItemNM = mudtItemNM

        Select Case e
            Case F終了
                mblnOutFlag = False

                Me.Close()

            Case F中止
                subProc_Cancel()

            Case F印刷
                ' Print types: 1 for F5, 2 for F6, 3 for F7 once the PDF save dialog returned 0.
                gintPrintType = 1
                mFrmRptPrint.ShowDialog()
                mFrmRptPrint = Nothing


            Case F即印刷
                gintPrintType = 2
                mFrmRptPrint.ShowDialog()
                mFrmRptPrint = Nothing

            Case FＰＤＦ
                CntFP.mcntFPstrMsg = "ＰＤＦ書出し中です。"
                CntFP.cntsubFP_Disp(5)
                ' The report form opens only when fncPDFFile_Out returns status 0; other statuses
                ' stop after its message.
                Dim intRtnCD As Integer = fncPDFFile_Out()

                If intRtnCD = 0 Then
                    gintPrintType = 3
                    mFrmRptPrint.ShowDialog()
                    mFrmRptPrint = Nothing
                End If


            Case FＣＳＶ
                subＣＳＶ書出処理()

            Case F検索
                subSearch_Syori()

            Case F選択
                ' mblnOutFlag is already set by subOutData_Set; F12 is enabled only in mode 0,
                ' where that call closes the form.
                subOutData_Set()
                mblnOutFlag = True

        End Select

        e = 0

    End Sub

    Private Sub subIDNM()
        ' Default labels for item numbers 1 to 5; index 0 stays unset.
        mudtItemNM(1) = "会社"
        mudtItemNM(2) = "ﾒｰｶｰｺｰﾄﾞ"
        mudtItemNM(3) = "ﾒｰｶｰ名"
        mudtItemNM(4) = "カナ"
        mudtItemNM(5) = "親ＣＤ"
    End Sub


    ''****************************************************************************************************
    ''**
    ''** 機能　: SQL文（初期処理及びDataGridView作成）
    ''**
    ''**
    '' ***************************************************************************************************

    Private Sub subNewSQL_Set(ByVal intMaster As Integer)

        Dim i As Integer

        ' The statement is rebuilt from scratch each time from the column flags and the range
        ' boxes.
        mstrSQL = ""
        mstrSQL_Main = ""
        mstrSQL_Where = ""


        mbln有効 = mblnIn有効
        ' Comparing a String with Nothing is also True for an empty string, so a cleared box falls
        ' back to 0 or 999999999.
        If txtinPnl1_F.Text = Nothing Then
            txtinPnl1_F.Text = 0
        End If
        If txtinPnl1_T.Text = Nothing Then
            txtinPnl1_T.Text = 999999999
        End If

        mintCD_From = CInt(txtinPnl1_F.Text)
        mintCD_To = CInt(txtinPnl1_T.Text)

        ' Example: flags 2 and 3 on, company k, range 100 to 250 give SELECT NVL(CD,0) AS CD
        ' ,NVL(NM,' ') AS NM FROM MAKER WHERE KAISYA = k AND ((CD BETWEEN 100 AND 250) OR (CD IS
        ' NULL)) ORDER BY 1.
        mstrSQL_Main = mstrSQL_Main & " SELECT "

        For i = 2 To 5

            ' CD carries no leading comma and opens the list; the later entries add one. NVL puts
            ' 0 or a blank in place of nulls, and each alias matches a grid column's
            ' DataPropertyName.
            If mbln有効(i) = True Then

                Select Case i
                    Case 2
                        mstrSQL_Main = mstrSQL_Main & "  NVL(CD,     0) AS CD "
                    Case 3
                        mstrSQL_Main = mstrSQL_Main & " ,NVL(NM,   ' ') AS NM "
                    Case 4
                        mstrSQL_Main = mstrSQL_Main & " ,NVL(KANA, ' ') AS KANA "
                    Case 5
                        mstrSQL_Main = mstrSQL_Main & " ,NVL(OYACD, 0 ) AS OYACD "
                End Select

            End If

        Next

        mstrSQL_Main = mstrSQL_Main & " FROM MAKER"

        mstrSQL_Main = mstrSQL_Main & " WHERE KAISYA = " & mintInKaisya
        ' Rows with a null CD pass the range test whatever the range is.
        mstrSQL_Main = mstrSQL_Main & "   AND (( CD BETWEEN " & mintCD_From & " AND " & mintCD_To & "  ) OR " & " ( CD IS NULL)) "
        ' ORDER BY 1 sorts on the first selected column, CD when it is enabled.
        mstrSQL_Order = " ORDER BY 1 "

        ' subSearch_Syori may replace mstrSQL to put mstrSQL_Where between the main part and the
        ' order.
        mstrSQL = mstrSQL_Main & mstrSQL_Order

    End Sub

    ''****************************************************************************************************
    ''**
    ''** 機能　: 検索処理
    ''**
    ''**
    '' ***************************************************************************************************
    Private Sub cmdSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        subSearch_Syori()

    End Sub
    Private Sub subSearch_Syori()

        mbln有効 = mblnIn有効

        mstrSQL = ""
        mstrSQL_Where = ""

        ' subNewSQL_Set rereads the range boxes, so every search applies the current range; typed
        ' text only adds an AND LIKE condition.
        subNewSQL_Set(mintInMaster)
        If NnsTxtSearch.Text.Length = 0 Then
            mstrSQL = mstrSQL_Main & mstrSQL_Order
        Else
            subEdit_Selection()
            mstrSQL = mstrSQL_Main & " " & mstrSQL_Where & mstrSQL_Order
        End If

        If fcGet_Exec() Then
            subChangeState(1)
            dgvBody.Select()
            dgvBody.Rows(0).Cells(0).Selected = True
        End If

    End Sub

    ''****************************************************************************************************
    ''**
    ''** 機能　: 終了処理
    ''**
    ''**
    '' ***************************************************************************************************
    Private Sub cmdExit_Click(ByVal sender As Object, _
                             ByVal e As System.EventArgs)

        mblnOutFlag = False

        Me.Close()

    End Sub

    ''****************************************************************************************************
    ''**
    ''** 機能　: 中止処理
    ''**
    ''**
    '' ***************************************************************************************************
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        subProc_Cancel()

    End Sub

    ''****************************************************************************************************
    ''**
    ''** 機能　: NnsTxtSearchの無効文字消去
    ''**
    ''**
    '' ***************************************************************************************************
    Private Sub NnsTxtSearch_Validated(ByVal sender As Object, _
                                       ByVal e As System.EventArgs) Handles NnsTxtSearch.Validated

        ' In code mode (HALF) a value of 0 or less is cleared, so it adds no filter; typing 0
        ' leaves an empty box.
        If 0 < Trim(NnsTxtSearch.Text).Length Then
            If NnsTxtSearch.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.HALF Then
                If CInt(RTrim(NnsTxtSearch.Text)) <= 0 Then
                    NnsTxtSearch.Text = ""
                End If
            End If
        End If

    End Sub

    ''****************************************************************************************************
    ''**
    ''** 機能　: 検索方法 - コード検索選択時: コード入力ボックス制御
    ''**
    ''**
    '' ***************************************************************************************************
    Private Sub rdbCd_CheckedChanged(ByVal sender As System.Object, _
                                     ByVal e As System.EventArgs) Handles rdbCd.CheckedChanged

        Call pnlCd_Kana_Ctrl()
        NnsTxtSearch.Focus()

    End Sub

    ''****************************************************************************************************
    ''**
    ''** 機能　: 検索方法 - カナ検索選択時: カナ入力ボックス制御
    ''**
    ''**
    '' ***************************************************************************************************
    Private Sub rdbNm_CheckedChanged(ByVal sender As System.Object, _
                                       ByVal e As System.EventArgs) Handles rdbNm.CheckedChanged

        Call pnlCd_Kana_Ctrl()
        NnsTxtSearch.Focus()

    End Sub

    ''****************************************************************************************************
    ''**
    ''** 機能　: 検索内容入力ボックス制御
    ''**
    ''**
    '' ***************************************************************************************************
    Private Sub pnlCd_Kana_Ctrl()

        ' Switching method always clears the search text. Code mode defaults to partial match and
        ' accepts nine half-width digits; name mode defaults to front match with Hiragana input,
        ' up to 20 characters and bytes.
        If rdbCd.Checked = True Then

            rdbFront.Checked = False
            rdbPart.Visible = True
            rdbPart.Checked = True

            NnsTxtSearch.Text = ""
            NnsTxtSearch.ImeMode = Windows.Forms.ImeMode.Disable
            NnsTxtSearch.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.HALF
            NnsTxtSearch.NnsFormat = "#########"
            NnsTxtSearch.MaxLength = 9
            mintSearchMode = 0


        Else

            rdbFront.Checked = True
            rdbPart.Checked = False
            rdbPart.Visible = True


            NnsTxtSearch.Text = ""
            NnsTxtSearch.ImeMode = Windows.Forms.ImeMode.Hiragana
            NnsTxtSearch.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.ALL
            NnsTxtSearch.NnsFormat = ""
            NnsTxtSearch.MaxLength = 20
            NnsTxtSearch.NnsMaxByte = 20
            mintSearchMode = 0

        End If

    End Sub

    ''****************************************************************************************************
    ''**
    ''** 機能　: 画面状態制御 DataGridView 表示時、非表示時の処理
    ''**
    ''**
    '' ***************************************************************************************************
    Private Sub subChangeState(ByVal mode As Integer)

        ' Mode 0 is the no-list state; any other value shows the grid.
        If mode = 0 Then

            dgvBody.Visible = False

            Fkey(F中止) = False         '*** 一覧中止 無効
            Fkey(F選択) = False         '*** 選択 無効

            ' Checking rdbCd may raise rdbCd_CheckedChanged, which checks rdbPart; rdbFront is set
            ' afterwards, and subEdit_Selection tests rdbFront first, so front match is what
            ' applies.
            rdbCd.Checked = True
            rdbFront.Checked = True
            NnsTxtSearch.Text = ""
            NnsTxtSearch.Focus()

        Else

            dgvBody.Visible = True

            Fkey(F中止) = True         '*** 一覧中止 有効
            ' F12 is enabled only in mode 0.
            If mintInMode = 0 Then
                Fkey(F選択) = True         '*** 選択 有効
            End If
        End If

        Call subFkey_Function()

    End Sub

    ''****************************************************************************************************
    ''**
    ''** 機能　: 検索処理を中止
    ''**
    ''**
    '' ***************************************************************************************************
    Private Sub subProc_Cancel()

        ' Returns to the empty state and resets the range to 0 through 999999999, which the next
        ' search uses.
        dgvBody.Visible = False
        NnsTxtSearch.Text = ""

        Fkey(F選択) = False

        lblinPnl1_F.Text = ""
        lblinPnl1_T.Text = ""

        txtinPnl1_F.Text = "0"
        txtinPnl1_T.Text = "999999999"

        txtinPnl1_F.NnsMaxByte = 9
        txtinPnl1_F.MaxLength = 9

        txtinPnl1_T.NnsMaxByte = 9
        txtinPnl1_T.MaxLength = 9


        NnsTxtSearch.Focus()
        Call subFkey_Function()
        ' Progress bar maximum and message are cleared.
        CntFP.mcntFPintPbar(0) = 0
        CntFP.cntsubFP_Disp(6)                          '*** プロォグレスバー表示制御
        CntFP.mcntFPstrMsg = ""
        CntFP.cntsubFP_Disp(5)
    End Sub

    ''****************************************************************************************************
    ''**
    ''** 機能　: 検索種別選択
    ''**
    ''**
    '' ***************************************************************************************************
    Private Sub subEdit_Selection()

        mintSearchMode = 0
        mstrSearch1 = ""
        mstrSearch2 = ""

        If rdbCd.Checked = True Then
            mintSearchMode = 1
            ' Single quotes are doubled because the text goes into an SQL literal; O'K becomes
            ' O''K.
            mstrSearch1 = Trim(NnsTxtSearch.Text).Replace("'", "''")
        Else
            mintSearchMode = 2
            mstrSearch2 = Trim(NnsTxtSearch.Text).Replace("'", "''")

        End If

        ' Front match appends %, partial match wraps the text in %; only the string for the chosen
        ' method is used below.
        If rdbFront.Checked = True Then
            mstrSearch1 = mstrSearch1 & "%"
            mstrSearch2 = mstrSearch2 & "%"

        Else
            mstrSearch1 = "%" & mstrSearch1 & "%"
            mstrSearch2 = "%" & mstrSearch2 & "%"
        End If

        If mintSearchMode = 1 Then
            ' TO_CHAR with FM0000 pads CD to at least four digits, so CD 12 is matched as 0012: a
            ' front search for 00 finds it, and a partial search for 12 becomes %12% and finds it.
            mstrSQL_Where = " AND TO_CHAR(CD,'FM0000') LIKE '" & mstrSearch1 & "'   "
        Else
            ' Name search matches NM only, not KANA.
            mstrSQL_Where = " AND NM  LIKE  '" & mstrSearch2 & "' "

        End If

    End Sub

    ''****************************************************************************************************
    ''**
    ''** 機能　: SQL文実行処理
    ''**
    ''**
    '' ***************************************************************************************************
    Private Function fcGet_Exec() As Boolean

        Dim curCnt As Decimal = 0

        fcGet_Exec = False
        ' Repaints the form before the query runs.
        Me.Refresh()

        ' When the query fails, False is returned with no message here and the grid is left
        ' untouched.
        If gobjMAKER.fncSQL_DataTable_EXEC(mstrSQL) Then

            ' gDBTable is the shared result that the grid binds to and the CSV export walks.
            gDBTable = gobjMAKER.mDBTable

            dgvBody.Visible = False

            If mintInMode = 0 Then
                Fkey(F選択) = True         '*** 選択 有効
            End If


            curCnt = gDBTable.Rows.Count


            ' Zero rows turn F12 off, show a message and return False; 1000 or more ask first, Yes
            ' shows them all, No calls subProc_Cancel and returns False.
            If gDBTable.Rows.Count = 0 Then
                Fkey(F選択) = False         '*** 選択 無効
                MsgBox("対象データは見つかりませんでした")
                NnsTxtSearch.Focus()
                Return False
            ElseIf gDBTable.Rows.Count >= 1000 Then
                '*** 2017/4/19 最大抽出データを１０００件に制限
                If MsgBoxResult.Yes <> MsgBox("対象データが多すぎます。" & vbCrLf & vbCrLf & "抽出データ数は  : " & Format(gDBTable.Rows.Count, "0000000") _
                       & vbCrLf & "１０００行を超えました。 絞込みを適切に行ってください。" & vbCrLf & vbCrLf & "このまま表示しますか？？  ", MsgBoxStyle.YesNo, "！！警告！！") Then

                    Call subProc_Cancel()

                    Return False

                End If
            End If

            ' Columns are built once per form; later results reuse them.
            If blnDataGrid_set = False Then
                Call subDataGrid_Set_9()
            End If

            ' Width: 10 rows or fewer give 760, 11 or more give 780.
            If curCnt <= 10 Then
                dgvBody.Width = 760
            Else
                dgvBody.Width = 780
            End If

            dgvBody.DataSource = gDBTable
            dgvBody.Focus()

            Return True

        Else

            Return False
        End If


    End Function


    '** 10項目定義

    Private Sub subDataGrid_Set_9()
        Dim inti As Integer
        Dim intCol As Integer
        Dim lngItem As Long

        Dim txtCol As DataGridViewTextBoxColumn


        If mudtItemNM(2) = Nothing Then
            subIDNM()
        End If

        '***** コントロール定義

        For inti = dgvBody.Columns.Count - 1 To 0 Step -1
            dgvBody.Columns.RemoveAt(inti)
        Next

        intCol = 0

        '***** コントロール定義

        For lngItem = 2 To 5

            ' Columns follow the same flags as the SELECT list, so each DataPropertyName finds its
            ' alias in gDBTable.
            If mbln有効(lngItem) = True Then

                Select Case lngItem

                    Case 2 '*** コード

                        txtCol = New DataGridViewTextBoxColumn
                        txtCol.Name = "CD"                      'TEXT用カラム
                        txtCol.DataPropertyName = "CD"          'フィールド名　SQL句：AS文に合わせる'/*KEY*/
                        txtCol.SortMode = DataGridViewColumnSortMode.Automatic
                        txtCol.Width = 100
                        txtCol.HeaderText = mudtItemNM(2)           'ヘッダー
                        txtCol.HeaderText = txtCol.HeaderText & " *"
                        txtCol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                    Case 3 '*** 名前
                        txtCol = New DataGridViewTextBoxColumn
                        txtCol.Name = "NM"                      'TEXT用カラム
                        txtCol.DataPropertyName = "NM"          'フィールド名　SQL句：AS文に合わせる'/*KEY*/
                        txtCol.SortMode = DataGridViewColumnSortMode.Automatic
                        txtCol.Width = 200
                        txtCol.HeaderText = mudtItemNM(3)           'ヘッダー
                        txtCol.HeaderText = txtCol.HeaderText & " *"
                        txtCol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                    Case 4 '*** カナ
                        txtCol = New DataGridViewTextBoxColumn
                        txtCol.Name = "KANA"                       'TEXT用カラム
                        txtCol.DataPropertyName = "KANA"           'フィールド名　SQL句：AS文に合わせる'/*KEY*/
                        txtCol.SortMode = DataGridViewColumnSortMode.Automatic
                        txtCol.Width = 360
                        txtCol.HeaderText = "メーカ名（カナ）＊"                'ヘッダー
                        txtCol.HeaderText = mudtItemNM(4)           'ヘッダー
                        txtCol.HeaderText = txtCol.HeaderText & " *"
                        txtCol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                    Case 5 '*** 親ＣＤ
                        txtCol = New DataGridViewTextBoxColumn
                        txtCol.Name = "OYACD"                      'TEXT用カラム
                        txtCol.DataPropertyName = "OYACD"          'フィールド名　SQL句：AS文に合わせる'/*KEY*/
                        txtCol.SortMode = DataGridViewColumnSortMode.Automatic
                        txtCol.Width = 100
                        txtCol.HeaderText = mudtItemNM(5)           'ヘッダー
                        txtCol.HeaderText = txtCol.HeaderText & " *"
                        txtCol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                End Select

                ' intCol counts the columns inserted so far, so the grid keeps the same order as
                ' the SELECT list.
                dgvBody.Columns.Insert(intCol, txtCol)

                txtCol = Nothing

                intCol = intCol + 1

            End If
        Next

        blnDataGrid_set = True

    End Sub

    ''****************************************************************************************************
    ''**
    ''** 機能　: DataGridView選択処理
    ''**
    ''**
    '' ***************************************************************************************************
    Private Sub dgvbody_CellDoubleClick(ByVal sender As Object, _
                                    ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
                                    Handles dgvBody.CellDoubleClick

        ' Double-click, Enter, a content click in column 0 and F12 all end in subOutData_Set.
        subOutData_Set()


    End Sub

    Private Sub dgvbody_KeyDown(ByVal sender As Object, _
                                ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvBody.KeyDown

        If e.KeyCode = Keys.Enter Then

            subOutData_Set()

        End If

    End Sub

    Private Sub cmdSelect_Click(ByVal sender As Object, _
                                ByVal e As System.EventArgs)

        subOutData_Set()

    End Sub

    Private Sub dgvBody_CellContentClick(ByVal sender As Object, _
                                           ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvBody.CellContentClick
        ' Column 0 is CD when it is enabled; for a text column, CellContentClick fires when the
        ' text itself is clicked.
        If e.ColumnIndex = 0 Then

            subOutData_Set()

        End If

    End Sub

    Private Sub subOutData_Set()

        ' Reads cells 0 and 1 of the current row, which are CD and NM when both are enabled.
        mblnOutFlag = True

        mlngOutCD = CInt(dgvBody.CurrentRow.Cells(0).Value)
        mstrOutNM = dgvBody.CurrentRow.Cells(1).Value.ToString
        ' Only mode 0 closes; in other modes the values are set and the form stays open.
        If mintInMode = 0 Then
            Me.Close()

        End If

    End Sub

    Public Sub New()

        MyBase.New()

        'フォームは、コンポーネント デザイナで必要です。
        InitializeComponent()

    End Sub

    ''****************************************************************************************************
    ''**
    ''** 機能　: PDFファイル作成処理
    ''**
    ''**
    '' ***************************************************************************************************
    Private Function fncPDFFile_Out() As Integer

        Dim intRtnCD As Integer

        Dim strPDF_FILE_NAME As String


        ' The save dialog is set up through gobjCommDB fields before pfcCSV_Write_Main; the chosen
        ' name and status are read back from mstrCSV_Write_File_Name and mintCSV_Write_Status
        ' afterwards.
        gobjCommDB.mstrCSV_Write_Title = "メーカマスタＰＤＦ書出し"
        gobjCommDB.mstrCSV_Write_Path = gstrIniPDF_PATH
        gobjCommDB.mstrCSV_Write_Name = "メーカMF(MAKER).PDF"
        gobjCommDB.mstrCSV_Write_Filter = "PDFファイル(*.pdf)|*.PDF"
        gobjCommDB.mstrCSV_Write_Filter_Chk = ".PDF"

        gobjCommDB.pfcCSV_Write_Main()

        strPDF_FILE_NAME = gobjCommDB.mstrCSV_Write_File_Name                              '*** ＰＤＦファイル名を引き継ぐ
        intRtnCD = gobjCommDB.mintCSV_Write_Status                                    '*** 復帰コード（０＝ＯＫ／１＝キャンセル／２＝ＰＤＦファイル指定されずエラー）

        ' Any status other than 0, 1 or 2 gets the general error message; the status is returned
        ' unchanged to the caller.
        If intRtnCD = 0 Then
            CntFP.mcntFPstrMsg = "ＰＤＦ書出し終了しました"
            CntFP.cntsubFP_Disp(5)

        ElseIf intRtnCD = 1 Then
            MsgBox("ＰＤＦ書込み　キャンセル　されました。 ", , "キャンセル")
        ElseIf intRtnCD = 2 Then
            MsgBox("ＰＤＦ書込み　ＰＤＦではありません。 ", , "キャンセル")
        Else
            MsgBox("ＰＤＦ書込み　エラーが検出されました。 ", , "キャンセル")
        End If

        Return (intRtnCD)

    End Function

    Private Sub subＣＳＶ書出処理()

        Dim strCSV_File_Name As String
        Dim intRtnCD As Integer

        gobjCommDB.mstrCSV_Write_Title = "メーカマスタＣＳＶ書出し"

        ' gintIniCSV_WRITE_Last = 1 reopens the dialog in the folder used last, any other value in
        ' the configured folder.
        If gintIniCSV_WRITE_Last = 1 Then
            gobjCommDB.mstrCSV_Write_Path = gstrIniCSV_WRITE_PATHLast
        Else
            gobjCommDB.mstrCSV_Write_Path = gstrIniCSV_WRITE_PATH
        End If

        gobjCommDB.mstrCSV_Write_Name = "メーカMF(MAKER).csv"
        gobjCommDB.mstrCSV_Write_Filter = "CSVファイル(*.csv)|*.CSV"
        gobjCommDB.mstrCSV_Write_Filter_Chk = ".CSV"

        gobjCommDB.pfcCSV_Write_Main()

        strCSV_File_Name = gobjCommDB.mstrCSV_Write_File_Name                              '*** ＣＳＶファイル名を引き継ぐ
        intRtnCD = gobjCommDB.mintCSV_Write_Status                                    '*** 復帰コード（０＝ＯＫ／１＝キャンセル／２＝ＣＳＶファイル指定されずエラー）

        If intRtnCD = 0 Then
            ' The chosen folder becomes the last-used one and is written to the XML settings on
            ' close.
            gstrIniCSV_WRITE_PATHLast = IO.Path.GetDirectoryName(strCSV_File_Name)

            CntFP.mcntFPstrMsg = "ＣＳＶ書出し中です。"
            CntFP.cntsubFP_Disp(5)

            ' Heading, title and data lines are written in that order; a failure at any step stops
            ' the rest, and only full success logs the export and posts the done message.
            If fncCSV_Write_Head() = True Then

                If fncCSV_Write_Item() = True Then
                    gobjCommDB.psbログ出力("FrmMAKER_OUT,メーカマスタcsv出力 ,担当者 : " & Format(glngIni担当者, "000000000000"))

                    CntFP.mcntFPstrMsg = "ＣＳＶ書出し終了しました。"
                    CntFP.cntsubFP_Disp(5)
                End If
            End If
        ElseIf intRtnCD = 1 Then
            MsgBox("ＣＳＶ書込み　キャンセル　されました。 ", , "キャンセル")
        ElseIf intRtnCD = 2 Then
            MsgBox("ＣＳＶ書込み　ＣＳＶではありません。 ", , "キャンセル")
        Else
            MsgBox("ＣＳＶ書込み　エラーが検出されました。 ", , "キャンセル")
        End If

    End Sub

    ''' <summary>
    ''' Returns True only when both the heading line and the title line were written.
    ''' </summary>
    Private Function fncCSV_Write_Head() As Boolean
        Dim wTitle As String


        ' Heading line ending in vbCrLf; False is passed only for this first write, True for every
        ' later line.
        wTitle = "メーカマスター(MAKER)" & vbCrLf
        '*** ＣＳＶファイルへ書込み

        If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, False, wTitle) = True Then               '見出しライン出力
            If fncCSV_Write_Title() = True Then                 '* 項目行の書出し（見出し）
                Return (True)
            Else
                Return (False)
            End If
        Else
            MsgBox("ＣＳＶ書込みでエラーが発生しました")
            Return (False)
        End If

    End Function

    Private Function fncCSV_Write_Title() As Boolean

        Dim wTitle As String

        ' The header uses labels 2 to 5 whatever column flags are set, from gudtItemNM as copied
        ' at the key press.
        wTitle = gudtItemNM(2)
        wTitle = wTitle & ", " & gudtItemNM(3)
        wTitle = wTitle & ", " & gudtItemNM(4)
        wTitle = wTitle & ", " & gudtItemNM(5)          ''/*KEY*/

        If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, True, wTitle) = True Then
            Return (True)
        Else
            MsgBox("ＣＳＶ書込みでエラーが発生しました")
            Return (False)
        End If

    End Function

    Private Function fncCSV_Write_Item() As Boolean

        Dim slngCol_Max As Integer
        Dim slngCol_Cnt As Integer
        Dim slng_Rec_cnt As Integer

        Dim wRec_Sub As String

        ' Every result column is written, in result order.
        slngCol_Max = gDBTable.Columns.Count

        slng_Rec_cnt = 0

        ' Progress maximum is the row count; the bar advances once per row.
        CntFP.mcntFPintPbar(0) = gDBTable.Rows.Count
        CntFP.mcntFPintPbar(1) = slng_Rec_cnt

        fncCSV_Write_Item = True


        For Each wdr As DataRow In gDBTable.Rows                                                    '* 項目行の内容出力（行単位の出力）

            slng_Rec_cnt = slng_Rec_cnt + 1
            CntFP.mcntFPintPbar(1) = slng_Rec_cnt
            CntFP.cntsubFP_Disp(6)                  '*** プロォグレスバー表示制御

            wRec_Sub = ""

            For slngCol_Cnt = 0 To slngCol_Max - 1

                ' Each field is followed by a comma, so a row ends with one: CD 12, NM ABC, KANA
                ' ｴｰ, OYACD 0 give 12,ABC,ｴｰ,0, with no quoting.
                wRec_Sub = wRec_Sub & wdr(slngCol_Cnt).ToString & ","

            Next

            ' The first failing write stops the loop and returns False; an empty result writes no
            ' rows and returns True.
            If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, True, wRec_Sub) = False Then
                MsgBox("ＣＳＶ書込みでエラーが発生しました")
                fncCSV_Write_Item = False
                Exit For

            End If

        Next

    End Function

    Private Sub subGetMAKERNM()
        Dim strSQL As String = ""
        Dim pk(0) As DataColumn

        ' gdtbMAKER is global, so its schema, CD as Int32 primary key plus CDNM, is added only
        ' when it has no columns yet; later opens reuse it.
        If gdtbMAKER.Columns.Count = 0 Then
            pk(0) = gdtbMAKER.Columns.Add("CD", _
                        Type.GetType("System.Int32"))
            gdtbMAKER.PrimaryKey = pk
            gdtbMAKER.Columns.Add("CDNM", Type.GetType("System.String"))
        End If

        ' Filled through gobjMAKER for the startup company; the combo handlers also read an NM
        ' column, which is not added here.
        With gobjMAKER
            .mintKaisya = gintIni会社
            Call .fncSQL_DataTable_DataGridIndex_Get(gdtbMAKER)
        End With

    End Sub

    Public Sub subSETcob()         '********　2011/07/05 追加

        ' Both combos are bound to the same DataTable. The To combo gets its own BindingContext,
        ' so selecting in one does not move the current row of the other.
        cboinPnl1_T.BindingContext = New BindingContext
        cboinPnl1_F.DataSource = gdtbMAKER
        cboinPnl1_T.DataSource = gdtbMAKER

        cboinPnl1_F.DisplayMember = "CDNM"
        cboinPnl1_T.DisplayMember = "CDNM"

    End Sub

    Private Sub cboinPnl1_F_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboinPnl1_F.SelectionChangeCommitted
        ' SelectedIndex is used as a row index, which matches because the combo lists the table
        ' with no sort or filter set.
        Dim selectRow As DataRow = gdtbMAKER.Rows(cboinPnl1_F.SelectedIndex)
        txtinPnl1_F.Text = selectRow("CD")
        lblinPnl1_F.Text = selectRow("NM").ToString
        ' Focus moves on to the To box.
        txtinPnl1_T.Focus()

    End Sub

#Region "高さへんこう"

    ''' <summary>
    ''' Position and width saved when a list opens and restored when it closes; both combos share
    ''' them, since only one list can be open at a time.
    ''' </summary>
    Private intSaveLeft As Integer
    Private intSaveSize As Integer

    Private Sub cboinPnl1_F_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboinPnl1_F.DropDown
        With cboinPnl1_F
            intSaveLeft = .Left
            intSaveSize = .Width
            ' Widens the combo leftward to start at the text box while its right edge stays put:
            ' Left 200, width 150 and text box Left 100 give Left 100, width 250, right edge still
            ' 350.
            .SetBounds(txtinPnl1_F.Left, .Top, intSaveLeft - txtinPnl1_F.Left + .Size.Width, .Height)
            .MaxDropDownItems = 10 '** 表示項目数
        End With
    End Sub

    Private Sub cboinPnl1_F_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboinPnl1_F.DropDownClosed
        With cboinPnl1_F
            .SetBounds(intSaveLeft, .Top, intSaveSize, .Height)
            .Refresh()
        End With
        ' Focus moves to the control after the text box in tab order.
        Me.SelectNextControl(txtinPnl1_F, True, True, True, True)
    End Sub

    ''' <summary>
    ''' The maker name is looked up once the user leaves the box. An empty box skips the lookup.
    ''' </summary>
    Private Sub txtinPnl1_F_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtinPnl1_F.LostFocus
        Dim strName As String = Nothing
        If txtinPnl1_F.Text = "" Then
            Exit Sub
        End If
        ' fncMAKER_GetNM takes an Integer, so the text is converted on the call; the label shows
        ' whatever name gobjMAKER reports.
        fncMAKER_GetNM(txtinPnl1_F.Text, strName)
        txtinPnl1_F.Text = txtinPnl1_F.Text
        lblinPnl1_F.Text = strName
    End Sub


#End Region

    Private Sub cboinPnl1_T_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboinPnl1_T.SelectionChangeCommitted

        ' The picked code is first checked as the new upper bound; if it is below the From code,
        ' the To box and label keep their old values.
        If sub範囲(gdtbMAKER.Rows(cboinPnl1_T.SelectedIndex)("CD")) = True Then
            Dim selectRow As DataRow = gdtbMAKER.Rows(cboinPnl1_T.SelectedIndex)
            txtinPnl1_T.Text = selectRow("CD")
            lblinPnl1_T.Text = selectRow("NM").ToString
        End If

    End Sub

#Region "高さへんこう"

    Private Sub cboinPnl1_T_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboinPnl1_T.DropDown
        With cboinPnl1_T
            intSaveLeft = .Left
            intSaveSize = .Width
            .SetBounds(txtinPnl1_T.Left, .Top, intSaveLeft - txtinPnl1_T.Left + .Size.Width, .Height)
            .MaxDropDownItems = 10 '** 表示項目数
        End With
    End Sub

    Private Sub cboinPnl1_T_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboinPnl1_T.DropDownClosed
        With cboinPnl1_T
            .SetBounds(intSaveLeft, .Top, intSaveSize, .Height)
            .Refresh()
        End With

        Me.SelectNextControl(txtinPnl1_T, True, True, True, True)

    End Sub

    Private Sub txtinPnl1_T_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtinPnl1_T.LostFocus
        Dim strName As String = Nothing
        If txtinPnl1_T.Text = "" Then
            Exit Sub
        End If

        ' The typed To code must be at least the From code before its name is looked up; otherwise
        ' the text stays and the label is left as it was.
        If sub範囲() = True Then
            fncMAKER_GetNM(txtinPnl1_T.Text, strName)
            txtinPnl1_T.Text = txtinPnl1_T.Text
            lblinPnl1_T.Text = strName
        End If

    End Sub

#End Region

    Private Function fncMAKER_GetNM(ByVal intCD As Integer, ByRef strNM As String) As Boolean

        With gobjMAKER
            ' Sets company and code on the shared gobjMAKER, runs its check and reads the name
            ' back from mstrMaker_Name.
            .mintKaisya = gintIni会社
            .mintCd = intCD
            .fncMaker_Check()
            strNM = gobjMAKER.mstrMaker_Name
        End With

    End Function


    Private Sub subTextBox_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        ' Both range boxes are hooked up to this in Shown.
        CType(sender, System.Windows.Forms.TextBox).SelectAll()

    End Sub


    Private Function sub範囲(Optional ByVal strTO As String = Nothing) As Boolean

        Dim intFROM As Integer
        Dim intTO As Integer

        ' The To code is the one picked from the To list when given, else the To box text. An
        ' empty From box counts as 0, as in the search.
        intFROM = Val(txtinPnl1_F.Text)
        intTO = If(strTO, txtinPnl1_T.Text)

        ' Example: From 500 and To 100 show the message fetched by FncGET_MSG(16, 16) and return
        ' False; From 100 and To 500 return True. If FncGET_MSG returns False, the result is still
        ' False, without a message.
        If intFROM > intTO Then
            If gobjCommDB.FncGET_MSG(16, 16) Then
                MsgBox(gobjCommDB.mstrMsg_1)
                Exit Function
            End If
        Else

            Return True

        End If

    End Function

End Class
