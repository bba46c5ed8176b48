''****************************************************************************************************
''**
''** 機能　:  Xml初期設定（設定ファイル 初期設定.xml の内容）
''**
'' ***************************************************************************************************
<Xml.Serialization.XmlRoot("初期設定")>
Public Class clsXml初期設定
    ''' <summary>
    ''' XmlSerializer reads and writes these public fields as elements named after each field, under
    ''' the root 初期設定; clsCommDB reads and writes the whole object, so renaming a field drops its
    ''' stored value on the next read.
    ''' </summary>
    Public Xml会社 As Integer
    Public Xml店舗 As Integer
    Public Xml名称 As String
    Public Xml端末 As Integer
    Public Xml端末名称 As String
    Public Xml担当者 As String
    Public Xml複数起動 As Integer
    Public Xmlオラクル As String
    Public XmlCSV_READ_PATH As String
    Public XmlCSV_READ_PATHLast As String
    Public XmlCSV_READ_Last As Integer
    Public XmlCSV_WRITE_PATH As String
    Public XmlCSV_WRITE_PATHLast As String
    Public XmlCSV_WRITE_Last As Integer
    Public XmlEXCEL_PATH As String
    Public XmlPDF_PATH As String
    Public XmlLOG_PATH As String
    Public XmlLOG As String
    Public Xml端末Level As Integer
    Public Xml担当Level As String
    Public XmlメンテMode As Integer
    Public Xml実行チェック As Boolean
    Public XmlSuperPassWord As Integer
    Public XmlPrintNo As Integer
    Public Xml検索 As Integer
    Public XmlTotalPage As Integer
End Class
