Imports System.IO

' The rules, branches and error paths that the jobs rest on.
Public Class RuleTests
    Inherits FormTest

    ' Typing: each key goes through the box's KeyPress, then in as the TextBox would put it.
    Private Shared Sub Type(box As TextBox, strText As String)
        ' Setting SelectedText inserts at the caret, so each later key sees the text typed so far
        ' in its byte count.
        For Each c In strText
            Dim e As New KeyPressEventArgs(c)
            Raise(box, "OnKeyPress", e)
            If Not e.Handled Then box.SelectedText = c
        Next
    End Sub

    <Fact>
    Public Sub Start_MessagesWhenSettingsOrDatabaseMissing()
        ' With mstrMs_Log set to Nothing, psbログ出力 on this instance writes nothing.
        gobjMAKER.mobjcommDB.mstrMs_Log = Nothing
        Dim strText = File.ReadAllText(strXml)
        File.Delete(strXml)
        ' With no settings file the start message appears, and no file is created because psb共通終了
        ' skips writing after a failed read.
        Assert.Equal({"プログラム開始できませんでした。強制終了いたします。"}, Modal(Sub() Call New mFrmMAKER_OUT().Show()))
        Assert.False(File.Exists(strXml))
        ' Port 1 makes the connection fail; the file must come back unchanged because pfcDBOpen
        ' clears the read flag.
        strText = strText.Replace("Port=5432", "Port=1")
        File.WriteAllText(strXml, strText)
        Assert.Equal({"データベースに接続できませんでした。強制終了いたします。"}, Modal(Sub() Call New mFrmMAKER_OUT().Show()))
        Assert.Equal(strText, File.ReadAllText(strXml))
    End Sub

    <Fact>
    Public Sub Range_NamesAndFromAboveTo()
        Makers()
        Dim frm = Open()
        Dim txtF = Ctl(Of TextBox)(frm, "txtinPnl1_F"), txtT = Ctl(Of TextBox)(frm, "txtinPnl1_T")
        txtF.Focus()
        ' An unknown From code, 99, blanks its name label when focus leaves the box.
        txtF.Text = "99"
        Modal(Sub() txtT.Focus())
        Assert.Equal("", Ctl(Of Label)(frm, "lblinPnl1_F").Text)
        txtF.Text = "15"
        txtT.Text = "2"
        ' From 15 above To 2 shows the range message when focus returns to From, and the To name
        ' label is blanked.
        Assert.Equal({"開始コードが終了コードより大きくなっています。"}, Modal(Sub() txtF.Focus()))
        Assert.Equal("", Ctl(Of Label)(frm, "lblinPnl1_T").Text)
        ' With From cleared, entering and then leaving To looks up code 2 again.
        txtF.Text = ""
        txtT.Focus()
        txtF.Focus()
        Assert.Equal("日産", Ctl(Of Label)(frm, "lblinPnl1_T").Text)
    End Sub

    <Fact>
    Public Sub CodeSearch_FrontMatchOnFourDigitCode()
        Makers()
        Dim frm = Open()
        ' A code search for "000" gives codes 1 and 2; 15 (0015) does not match.
        Ctl(Of TextBox)(frm, "NnsTxtSearch").Text = "000"
        Key(frm, 11)
        Assert.Equal({"1", "2"}, Column(frm, 0))
    End Sub

    <Fact>
    Public Sub NameSearch_NoneAndOverThousandRows()
        ' A name search over 1000 rows asks a question first: No leaves the grid hidden, Yes shows
        ' all 1000 rows.
        Sql("INSERT INTO MAKER SELECT @k, g, 'メーカ' || g, 'ﾒｰｶ', 0 FROM generate_series(1, 1000) g")
        Dim frm = Open()
        Ctl(Of RadioButton)(frm, "rdbNm").Checked = True
        Ctl(Of TextBox)(frm, "NnsTxtSearch").Text = "メーカ"
        Assert.Contains("１０００行を超えました", Key(frm, 11, DialogResult.No).Single())
        Assert.False(Grid(frm).Visible)
        Ctl(Of TextBox)(frm, "NnsTxtSearch").Text = "メーカ"
        Key(frm, 11, DialogResult.Yes)
        Assert.Equal(1000, Grid(frm).Rows.Count)
        Ctl(Of TextBox)(frm, "NnsTxtSearch").Text = "無い"
        ' A name with no matches gives the not-found message.
        Assert.Equal({"対象データは見つかりませんでした"}, Key(frm, 11))
    End Sub

    <Fact>
    Public Sub FileDialog_CancelAndWrongExtension()
        Makers()
        Dim frm = Open()
        Dim strTxt = Path.Combine(strDir, "out.txt")
        ' Without a file the dialog counts as cancelled; a .txt name gives the wrong-extension
        ' message for both CSV and PDF, and no file is written.
        Assert.Equal({"ＣＳＶ書込み　キャンセル　されました。 "}, Key(frm, 8))
        Assert.Equal({"ＣＳＶ書込み　ＣＳＶではありません。 "}, Key(frm, 8, strFile:=strTxt))
        Assert.Equal({"ＰＤＦ書込み　ＰＤＦではありません。 "}, Key(frm, 7, strFile:=strTxt))
        Assert.False(File.Exists(strTxt))
    End Sub

    <Fact>
    Public Sub TextBox_BytesHalfWidthEnterAndSelectAll()
        Dim frm = Open()
        Dim box = Ctl(Of TextBox)(frm, "NnsTxtSearch")
        Ctl(Of RadioButton)(frm, "rdbNm").Checked = True
        ' In name mode, 12 full-width katakana would take 24 bytes; only 10 (20 bytes) get in, and
        ' 20 of 22 ASCII letters, so the limit is 20 bytes.
        Type(box, "メーカメーカメーカメーカ")
        Assert.Equal("メーカメーカメーカメ", box.Text)
        box.Text = ""
        Type(box, "ABCDEFGHIJKLMNOPQRSTUV")
        Assert.Equal("ABCDEFGHIJKLMNOPQRST", box.Text)
        Ctl(Of RadioButton)(frm, "rdbCd").Checked = True
        ' Switching to code mode empties the box; half-width only means full-width １ is refused
        ' and 2 is accepted.
        Type(box, "１2")
        Assert.Equal("2", box.Text)
        Dim txtF = Ctl(Of TextBox)(frm, "txtinPnl1_F")
        txtF.Focus()
        ' Entering the From box selects all of its text.
        Assert.Equal(txtF.Text, txtF.SelectedText)
        ' Enter moves focus on to the To box.
        Raise(txtF, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Assert.True(Ctl(Of TextBox)(frm, "txtinPnl1_T").Focused)
    End Sub

    <Fact>
    Public Sub Panel_OnlyEnabledKeysReachTheForm()
        Dim frm = Open()
        Dim fp = Panel(frm)
        Dim txtF = Ctl(Of TextBox)(frm, "txtinPnl1_F")
        txtF.Text = "5"
        Dim btnF3 = All(fp).OfType(Of Button).Single(Function(b) b.Text.StartsWith("F3"))
        Modal(Sub()
                  ' With F3 off, neither a direct cntFkey_Down_Chk(3) nor a click on the disabled
                  ' button changes the From value.
                  fp.cntFkey_Down_Chk(3)
                  btnF3.PerformClick()
              End Sub)
        Assert.Equal("5", txtF.Text)
        Dim btnF11 = All(fp).OfType(Of Button).Single(Function(b) b.Text.StartsWith("F11"))
        ' No makers are seeded here, so the enabled F11 search finds nothing.
        Assert.Equal({"対象データは見つかりませんでした"}, Modal(Sub() btnF11.PerformClick()))
    End Sub

    <Fact>
    Public Sub Lookup_EnterSelectsAndF1LeavesFlagOff()
        Makers()
        ' Enter on the grid picks the row and sets mblnOutFlag, while F1 closes with it False; the
        ' form is hidden either way.
        For Each blnEnter In {True, False}
            Dim frm As New mFrmMAKER_OUT With {.mintInMaster = 9, .mintInMode = 0, .mintInKaisya = KAISYA}
            frm.mblnIn有効(2) = True
            frm.mblnIn有効(3) = True
            Modal(Sub() frm.ShowDialog(), other:=
                  Sub(f)
                      Pump()
                      Grid(f).CurrentCell = Grid(f).Rows(1).Cells(0)
                      If blnEnter Then Raise(Grid(f), "OnKeyDown", New KeyEventArgs(Keys.Enter)) Else Panel(f).cntFkey_Down_Chk(1)
                  End Sub)
            Assert.Equal(blnEnter, frm.mblnOutFlag)
            Assert.False(frm.Visible)
        Next
    End Sub

    <Fact>
    Public Sub CommDB_WriteErrorLogSwitchAndUnknownMessage()
        ' Writing into a missing folder returns False, and with the log switch at "0" no log file
        ' appears.
        Dim obj As New clsCommDB.clsCommDB With {.mstrCSV_Write_File_Name = Path.Combine(strDir, "none", "x.csv"), .mstrLOG_Path = strDir, .mstrMs_Log = "0"}
        Assert.False(obj.pfcCSV_Write_Item("T", False, "x"))
        Assert.Empty(Directory.GetFiles(strDir))
        obj.mcnnMate.ConnectionString = strCnn
        obj.mcnnMate.Open()
        ' An unknown message key (16, 99) returns False without throwing.
        Assert.False(obj.FncGET_MSG(16, 99))
        obj.mcnnMate.Close()
    End Sub

End Class
