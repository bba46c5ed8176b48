Imports System.IO

' One test a job of JOBS.md, through mFrmMAKER_OUT as the program joins it.
Public Class JobTests
    Inherits FormTest

    <Fact>
    Public Sub Job01_Start()
        ' The later column checks expect makers with codes 0, 1, 2 and 15, code 0 having the name
        ' " ".
        Makers()
        Dim frm = Open()
        Assert.StartsWith("メーカマスタ出力処理(Ver ", Ctl(Of Label)(frm, "lblTITLE").Text)
        Dim fp = Panel(frm)
        ' F1, F5, F6, F7, F8 and F11 are enabled with these bottom names, while F12 stays off when
        ' the form is opened this way.
        Assert.Equal({"終了", "表示", "即印字", "ＰＤＦ", "ＣＳＶ", "検索"}, {1, 5, 6, 7, 8, 11}.Select(Function(i) fp.mcntFPstrB_NAME(i)))
        Assert.True({1, 5, 6, 7, 8, 11}.All(Function(i) fp.mcntFPintF_FUNC(i)))
        Assert.False(fp.mcntFPintF_FUNC(12))
        Assert.Equal(3, Ctl(Of ComboBox)(frm, "cboinPnl1_T").Items.Count)
        ' Before any search the grid lists every maker in code order.
        Assert.Equal({"0", "1", "2", "15"}, Column(frm, 0))
        Assert.Equal({" ", "トヨタ", "日産", "ホンダ"}, Column(frm, 1))
    End Sub

    <Fact>
    Public Sub Job02_CodeRange()
        Makers()
        Dim frm = Open()
        Dim cbo = Ctl(Of ComboBox)(frm, "cboinPnl1_F")
        ' Index 1 is code 2; committing the choice copies its code and name into the From box and
        ' label.
        cbo.SelectedIndex = 1
        Raise(cbo, "OnSelectionChangeCommitted", EventArgs.Empty)
        Assert.Equal("2", Ctl(Of TextBox)(frm, "txtinPnl1_F").Text)
        Assert.Equal("日産", Ctl(Of Label)(frm, "lblinPnl1_F").Text)
        Ctl(Of TextBox)(frm, "txtinPnl1_T").Text = "15"
        ' Moving focus off the To box triggers its leave handling, which looks up the name for 15.
        Modal(Sub()
                  Ctl(Of TextBox)(frm, "txtinPnl1_T").Focus()
                  Ctl(Of TextBox)(frm, "NnsTxtSearch").Focus()
              End Sub)
        Assert.Equal("ホンダ", Ctl(Of Label)(frm, "lblinPnl1_T").Text)
        Key(frm, 11)
        Assert.Equal({"0", "2", "15"}, Column(frm, 0))
    End Sub

    <Fact>
    Public Sub Job03_CodeSearch()
        Makers()
        Dim frm = Open()
        ' A partial code search for "1" matches codes 1 and 15.
        Ctl(Of RadioButton)(frm, "rdbPart").Checked = True
        Ctl(Of TextBox)(frm, "NnsTxtSearch").Text = "1"
        Key(frm, 11)
        Assert.Equal({"1", "15"}, Column(frm, 0))
    End Sub

    <Fact>
    Public Sub Job04_NameSearch()
        Makers()
        Dim frm = Open()
        ' A name search for "ホ" matches only ホンダ.
        Ctl(Of RadioButton)(frm, "rdbNm").Checked = True
        Ctl(Of TextBox)(frm, "NnsTxtSearch").Text = "ホ"
        Key(frm, 11)
        Assert.Equal({"ホンダ"}, Column(frm, 1))
    End Sub

    <Fact>
    Public Sub Job05_Cancel()
        Makers()
        Dim frm = Open()
        Ctl(Of TextBox)(frm, "txtinPnl1_F").Text = "2"
        Ctl(Of TextBox)(frm, "txtinPnl1_T").Text = "2"
        ' F3 hides the grid, resets the range to 0 through 999999999 and keeps F12 disabled.
        Key(frm, 3)
        Assert.False(Grid(frm).Visible)
        Assert.Equal("0", Ctl(Of TextBox)(frm, "txtinPnl1_F").Text)
        Assert.Equal("999999999", Ctl(Of TextBox)(frm, "txtinPnl1_T").Text)
        Assert.False(Panel(frm).mcntFPintF_FUNC(12))
    End Sub

    <Fact>
    Public Sub Job06_Preview()
        ' Fifty rows at 45 rows per page must give two preview pages.
        Sql("INSERT INTO MAKER SELECT @k, g, 'メーカ' || g, 'ﾒｰｶ', 0 FROM generate_series(1, 50) g")
        Dim frm = Open()
        Dim intPages As Integer
        Key(frm, 5, other:=
              Sub(f)
                  ' PreviewPrintController renders the pages without a printer, so the page count
                  ' can be read afterwards.
                  Dim ctl As New PreviewPrintController
                  Dim doc = All(f).OfType(Of PrintPreviewControl).Single().Document
                  doc.PrintController = ctl
                  doc.Print()
                  intPages = ctl.GetPreviewPageInfo().Length
                  f.Close()
              End Sub)
        Assert.Equal(2, intPages)
    End Sub

    <Fact>
    Public Sub Job07_Print()
        Makers()
        ' F6 prints straight away; the test polls ~/PDF for up to 30 seconds (60 × 500 ms) for one
        ' more .pdf than before, then waits one more second before reading it.
        Dim strOut = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Dim intBefore = If(Directory.Exists(strOut), Directory.GetFiles(strOut, "*.pdf").Length, 0)
        Dim frm = Open()
        Key(frm, 6)
        For i = 1 To 60
            If Directory.Exists(strOut) AndAlso Directory.GetFiles(strOut, "*.pdf").Length > intBefore Then Exit For
            Threading.Thread.Sleep(500)
        Next
        Threading.Thread.Sleep(1000)
        Assert.Equal(intBefore + 1, Directory.GetFiles(strOut, "*.pdf").Length)
        Dim strPdf = New DirectoryInfo(strOut).GetFiles("*.pdf").OrderBy(Function(x) x.LastWriteTime).Last().FullName
        Assert.Contains("ホンダ", PdfText(strPdf))
    End Sub

    <Fact>
    Public Sub Job08_Pdf()
        Makers()
        Dim strPdf = Path.Combine(strDir, "out.pdf")
        Dim frm = Open()
        ' F7 with a chosen file writes the PDF there; ﾒｰｶｰ名 shows that the headings come from
        ' gudtItemNM.
        Key(frm, 7, strFile:=strPdf)
        Dim strText = PdfText(strPdf)
        Assert.Contains("ﾒｰｶｰ名", strText)
        Assert.True({"トヨタ", "日産", "ホンダ"}.All(Function(s) strText.Contains(s)))
    End Sub

    <Fact>
    Public Sub Job09_Csv()
        Makers()
        Dim strCsv = Path.Combine(strDir, "sub", "out.csv")
        Directory.CreateDirectory(Path.GetDirectoryName(strCsv))
        Dim frm = Open()
        Key(frm, 8, strFile:=strCsv)
        ' Expected layout: a title line, a blank line, the heading line, then one line per maker
        ' ending in a comma; the file is read back as Shift_JIS.
        Assert.Equal({"メーカマスター(MAKER)", "", "ﾒｰｶｰｺｰﾄﾞ, ﾒｰｶｰ名, カナ, 親ＣＤ", "0, ,ﾅｼ,0,", "1,トヨタ,ﾄﾖﾀ,0,", "2,日産,ﾆｯｻﾝ,0,", "15,ホンダ,ﾎﾝﾀﾞ,1,"},
                     File.ReadAllLines(strCsv, Text.Encoding.GetEncoding("Shift_JIS")))
        ' The write also leaves an entry in that day's LOG file.
        Assert.Contains("メーカマスタcsv出力", File.ReadAllText(Directory.GetFiles(strDir, "LOG*.txt").Single(), Text.Encoding.GetEncoding("Shift_JIS")))
        Assert.Equal("ＣＳＶ書出し終了しました。", Panel(frm).mcntFPstrMsg)
        ' A second F8 without a file is a cancel, after which mstrCSV_Write_Path holds the folder
        ' of the file written before.
        Key(frm, 8)
        Assert.Equal(Path.GetDirectoryName(strCsv), gobjCommDB.mstrCSV_Write_Path)
    End Sub

    <Fact>
    Public Sub Job10_Exit()
        Dim frm = Open()
        ' F1 closes the form, writes the globals back to the settings file (担当者 as the five digits
        ' "00042") and closes the connection.
        glngIni担当者 = 42
        gstrIniCSV_WRITE_PATHLast = "/var/tmp"
        Key(frm, 1)
        Assert.True(frm.IsDisposed)
        Assert.Equal("00042", Xml("Xml担当者"))
        Assert.Equal("/var/tmp", Xml("XmlCSV_WRITE_PATHLast"))
        Assert.Equal(ConnectionState.Closed, gobjCommDB.mcnnMate.State)
    End Sub

    <Fact>
    Public Sub Job11_Lookup()
        Makers()
        Dim cnn As New Oracle.DataAccess.Client.OracleConnection With {.ConnectionString = strCnn}
        cnn.Open()
        ' Opened as a lookup using the caller's own open connection rather than the program's.
        Dim frm As New mFrmMAKER_OUT With {.mintInMaster = 9, .mintInMode = 0, .mintInKaisya = KAISYA, .mcnnMate = cnn}
        For i = 2 To 5
            frm.mblnIn有効(i) = True
        Next
        Dim strTitle As String = Nothing
        Modal(Sub() frm.ShowDialog(), other:=
              Sub(f)
                  Pump()
                  strTitle = Ctl(Of Label)(f, "lblTITLE").Text
                  ' Choosing grid row 2 (code 2) and pressing F12 returns that code and name,
                  ' hides the form and leaves the caller's connection open.
                  Grid(f).CurrentCell = Grid(f).Rows(2).Cells(0)
                  Panel(f).cntFkey_Down_Chk(12)
              End Sub)
        Assert.StartsWith("メーカマスタ検索（　一覧表示　）", strTitle)
        Assert.True(frm.mblnOutFlag)
        Assert.Equal(2, frm.mlngOutCD)
        Assert.Equal("日産", frm.mstrOutNM)
        Assert.False(frm.Visible)
        Assert.Equal(ConnectionState.Open, cnn.State)
        cnn.Close()
    End Sub

End Class
