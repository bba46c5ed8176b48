Imports System.Drawing.Printing
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports PdfSharp.Pdf

''****************************************************************************************************
''**
''** 機能　:  一覧（gDBTable）の出力  gintPrintType 1＝プレビュー／2＝即印字／3＝ＰＤＦ
''**
'' ***************************************************************************************************
Public Class mFrmRptPrint
    Inherits System.Windows.Forms.Form

    '*** ページレイアウト（ポイント、A4 縦）
    Const sngLEFT As Single = 40
    ''' <summary>
    ''' Layout in points: 40-point margins, 16-point rows and 45 detail rows per page, so with 50
    ''' rows page 0 holds rows 0–44 and page 1 holds rows 45–49.
    ''' </summary>
    Const sngTOP As Single = 40
    Const sngLINE As Single = 16
    Const intLINES As Integer = 45
    Const strFONT As String = "IPAGothic"

    ''' <summary>
    ''' fncPage_Layout finds a column's name in this list and adds 2 to get its heading index in
    ''' gudtItemNM, e.g. KANA gives gudtItemNM(4); a name not in the list gives gudtItemNM(1).
    ''' </summary>
    Private ReadOnly mstrCOLS() As String = {"CD", "NM", "KANA", "OYACD"}
    ''' <summary>
    ''' X offsets are taken by the column's position in gDBTable, not by its name, so gDBTable can
    ''' have at most four columns.
    ''' </summary>
    Private ReadOnly msngCOL_X() As Single = {0, 70, 250, 450}

    ''' <summary>
    ''' WithEvents lets the BeginPrint and PrintPage handlers attach; the preview control and
    ''' Print() both drive this one document.
    ''' </summary>
    Private WithEvents mdocPrint As New PrintDocument
    Private mintPage As Integer

    Public Sub New()
        Text = "メーカマスタ一覧"
        Size = New Size(800, 700)
        StartPosition = FormStartPosition.CenterScreen
    End Sub

    Private Sub mFrmRptPrint_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        ' gintPrintType and gDBTable must be set before the form is shown; any other type value
        ' leaves the form open and empty.
        Select Case gintPrintType
            Case 1
                ' The preview control runs the document itself, raising BeginPrint and PrintPage
                ' to build its pages.
                Controls.Add(New PrintPreviewControl With {.Dock = DockStyle.Fill, .Document = mdocPrint, .Zoom = 1})
            Case 2
                mdocPrint.Print()
                Close()
            Case 3
                ' The PDF goes to the file name last chosen through gobjCommDB.pfcCSV_Write_Main.
                subPDF_Out(gobjCommDB.mstrCSV_Write_File_Name)
                Close()
        End Select
    End Sub

    '*** 1ページ分を描く（見出し、項目名、明細）。続くページがあれば True
    Private Function fncPage_Layout(ByVal intPage As Integer, ByVal subText As Action(Of String, Single, Single)) As Boolean
        ' subText draws one string at x, y, so the same layout feeds both GDI+ printing and the
        ' PDF; the title sits at y 40, the column headings at 72, and the detail rows start at 88.
        Dim intRow As Integer
        Dim intCol As Integer
        Dim sngY As Single = sngTOP + sngLINE * 3

        subText("メーカマスタ一覧", sngLEFT, sngTOP)
        subText(Format(Now, "yyyy/MM/dd") & "  " & (intPage + 1) & " 頁", sngLEFT + 400, sngTOP)
        For intCol = 0 To gDBTable.Columns.Count - 1
            subText(gudtItemNM(Array.IndexOf(mstrCOLS, gDBTable.Columns(intCol).ColumnName) + 2),
                    sngLEFT + msngCOL_X(intCol), sngTOP + sngLINE * 2)
        Next
        ' Page n covers rows n×45 to min((n+1)×45, row count) − 1; an empty table draws only the
        ' title and headings.
        For intRow = intPage * intLINES To Math.Min((intPage + 1) * intLINES, gDBTable.Rows.Count) - 1
            For intCol = 0 To gDBTable.Columns.Count - 1
                subText(gDBTable.Rows(intRow)(intCol).ToString, sngLEFT + msngCOL_X(intCol), sngY)
            Next
            sngY += sngLINE
        Next
        ' With 50 rows, page 0 returns True (45 < 50) and page 1 returns False (90 < 50 fails);
        ' exactly 45 rows gives one page.
        Return (intPage + 1) * intLINES < gDBTable.Rows.Count
    End Function

    Private Sub mdocPrint_BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs) Handles mdocPrint.BeginPrint
        ' Resetting on each run makes every rendering, including a preview re-render, start again
        ' from page 0.
        mintPage = 0
    End Sub

    Private Sub mdocPrint_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles mdocPrint.PrintPage
        Using fnt As New Font(strFONT, 10)
            ' Point units make the same layout constants match the PDF, whose XGraphics also
            ' measures in points.
            e.Graphics.PageUnit = GraphicsUnit.Point
            e.HasMorePages = fncPage_Layout(mintPage, Sub(s, x, y) e.Graphics.DrawString(s, fnt, Brushes.Black, x, y))
        End Using
        mintPage += 1
    End Sub

    Private Sub subPDF_Out(ByVal strFile As String)
        Dim intPage As Integer = 0
        Dim blnMore As Boolean = True
        ' Installs the resolver only when none is set yet.
        If GlobalFontSettings.FontResolver Is Nothing Then
            GlobalFontSettings.FontResolver = New clsIPAFontResolver
        End If
        Dim fnt As New XFont(strFONT, 10)
        Using pdf As New PdfDocument
            Do While blnMore
                ' blnMore starts True, so at least one page is written even for an empty table;
                ' pages are added until fncPage_Layout reports no more.
                Using gfx As XGraphics = XGraphics.FromPdfPage(pdf.AddPage())
                    blnMore = fncPage_Layout(intPage, Sub(s, x, y) gfx.DrawString(s, fnt, XBrushes.Black, x, y, XStringFormats.TopLeft))
                End Using
                intPage += 1
            Loop
            pdf.Save(strFile)
        End Using
    End Sub

    '*** PDFsharp の日本語フォント（Debian fonts-ipafont-gothic の ipag.ttf）
    Private Class clsIPAFontResolver
        Implements IFontResolver

        Public Function ResolveTypeface(familyName As String, bold As Boolean, italic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
            ' Every family and style resolves to the one face name, so GetFont always serves the
            ' same file.
            Return New FontResolverInfo(strFONT)
        End Function

        Public Function GetFont(faceName As String) As Byte() Implements IFontResolver.GetFont
            ' Reads the font file from this fixed path on each request.
            Return System.IO.File.ReadAllBytes("/usr/share/fonts/opentype/ipafont-gothic/ipag.ttf")
        End Function
    End Class

End Class
