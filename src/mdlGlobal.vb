''****************************************************************************************************
''**
''** 機能　:  全画面共通の変数（設定ファイルの値、共通クラス、メーカクラス、出力データ）
''**
'' ***************************************************************************************************
Public Module mdlGlobal

    ''' <summary>
    ''' Program-wide instances: gobjCommDB for settings, connection, CSV and logging, and gobjMAKER
    ''' for the maker queries.
    ''' </summary>
    Public gobjCommDB As New clsCommDB.clsCommDB
    Public gobjMAKER As New clsMAKER.clsMAKER
    Public blnDBOpen As Boolean

    Public gstrVER As String
    Public gstrAPL_PATH As String
    Public gstrPGMID As String
    Public gintSTART_Date As Integer
    Public gintSTART_Time As Integer

    ''' <summary>
    ''' Copies of the clsXml初期設定 fields; 担当者 (Long here, String there) and 担当Level (Integer here,
    ''' String there) differ in type, so copying them needs conversion in both directions.
    ''' </summary>
    Public gintIni会社 As Integer
    Public gintIni店舗 As Integer
    Public gstrIni名称 As String
    Public gintIni端末 As Integer
    Public gstrIni端末名称 As String
    Public glngIni担当者 As Long
    Public gintInt複数起動 As Integer
    Public gstrIniオラクル As String
    Public gstrIniCSV_READ_PATH As String
    Public gstrIniCSV_READ_PATHLast As String
    Public gintIniCSV_READ_Last As Integer
    Public gstrIniCSV_WRITE_PATH As String
    Public gstrIniCSV_WRITE_PATHLast As String
    Public gintIniCSV_WRITE_Last As Integer
    Public gstrIniEXCEL_PATH As String
    Public gstrIniPDF_PATH As String
    Public gstrIniLOG_PATH As String
    Public gstrIniLOG As String
    Public gintIni端末Level As Integer
    Public gintIni担当Level As Integer
    Public gintIniメンテMode As Integer
    Public gblnIni実行chk As Boolean
    Public gintIniSuperPassWord As Integer
    Public gintIniPrintNo As Integer
    Public gintIni検索 As Integer
    Public gintIniTotalPage As Integer

    '*** 出力（一覧のデータ、項目名、1＝プレビュー／2＝即印字／3＝ＰＤＦ）
    Public gcntFP As cntFkeyPanel86.cntFkeyPanel86
    ''' <summary>
    ''' mFrmRptPrint reads gDBTable, gudtItemNM and gintPrintType when it is shown, so they must be
    ''' filled before it opens.
    ''' </summary>
    Public gdtbMAKER As New DataTable
    Public gDBTable As DataTable
    Public gudtItemNM() As String
    Public gintPrintType As Integer

End Module
