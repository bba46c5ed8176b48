Imports System.IO
Imports Npgsql

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Each test starts from the shipped settings file, placed where the form reads it (beside the
' test host), set to company 901, whose MAKER rows the test inserts and removes.
Public MustInherit Class FormTest
    Implements IDisposable

    Protected Const KAISYA As Integer = 901
    ''' <summary>
    ''' The settings copy sits beside the running executable, where the form reads it; Dispose
    ''' deletes it, so each test instance writes its own.
    ''' </summary>
    Protected ReadOnly strXml As String = Path.Combine(Application.StartupPath, "初期設定.xml")
    ''' <summary>
    ''' A fresh temporary folder per instance is written into the settings in place of
    ''' "&gt;/tmp&lt;", so files saved by one test never meet another's.
    ''' </summary>
    Protected ReadOnly strDir As String = Path.Combine(Path.GetTempPath(), "frmmaker_" & Guid.NewGuid().ToString("N"))
    Protected ReadOnly strCnn As String

    Protected Sub New()
        Dim strText = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "初期設定.xml"))
        ' The replacements are plain text, so the company and folder change only if the template
        ' contains exactly "<Xml会社>1<" and ">/tmp<".
        File.WriteAllText(strXml, strText.Replace("<Xml会社>1<", "<Xml会社>" & KAISYA & "<").Replace(">/tmp<", ">" & strDir & "<"))
        ' This must follow the write above, because Xml loads the copied file, not the template.
        strCnn = Xml("Xmlオラクル")
        Directory.CreateDirectory(strDir)
        ' Clears rows left by an earlier run, so the fixed codes inserted by Makers cannot clash.
        Sql("DELETE FROM MAKER WHERE KAISYA = @k")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' ToList takes a snapshot first, because closing a form removes it from OpenForms during
        ' the loop.
        For Each f In Application.OpenForms.Cast(Of Form).ToList()
            f.Close()
        Next
        Sql("DELETE FROM MAKER WHERE KAISYA = @k")
        File.Delete(strXml)
        Directory.Delete(strDir, True)
    End Sub

    Protected Function Xml(strKey As String) As String
        ' If the key is absent, Element returns Nothing and reading Value throws.
        Return XDocument.Load(strXml).Root.Element(strKey).Value
    End Function

    Protected Sub Sql(strSQL As String, ParamArray prm() As Object)
        Using cnn As New NpgsqlConnection(strCnn), cmd As New NpgsqlCommand(strSQL, cnn)
            cnn.Open()
            ' Every statement gets @k bound to 901; extra arguments bind in order as @p0, @p1 and
            ' so on, and Nothing becomes SQL NULL.
            cmd.Parameters.AddWithValue("k", KAISYA)
            For i = 0 To prm.Length - 1
                cmd.Parameters.AddWithValue("p" & i, If(prm(i), DBNull.Value))
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Protected Sub Makers()
        ' Codes are inserted as 15, 1, 2, then a row whose code and first name are NULL.
        Sql("INSERT INTO MAKER VALUES (@k, 15, 'ホンダ', 'ﾎﾝﾀﾞ', 1), (@k, 1, 'トヨタ', 'ﾄﾖﾀ', 0), (@k, 2, '日産', 'ﾆｯｻﾝ', 0), (@k, NULL, NULL, 'ﾅｼ', NULL)")
    End Sub

    Protected Shared Sub Pump()
        ' About 200 ms of message pumping lets queued events and repaints finish before the test
        ' inspects the form.
        For i = 1 To 20
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Next
    End Sub

    Protected Shared Function Open(Optional frm As mFrmMAKER_OUT = Nothing) As mFrmMAKER_OUT
        frm = If(frm, New mFrmMAKER_OUT)
        ' Show runs inside Modal, so a message box raised while the form loads is answered instead
        ' of blocking the test.
        Modal(Sub() frm.Show())
        Return frm
    End Function

    Protected Shared Function Ctl(Of T As Control)(frm As Form, strName As String) As T
        ' Find searches nested containers too; index 0 throws when no control has that name.
        Return CType(frm.Controls.Find(strName, True)(0), T)
    End Function

    Protected Shared Function Panel(frm As Form) As cntFkeyPanel86.cntFkeyPanel86
        Return Ctl(Of cntFkeyPanel86.cntFkeyPanel86)(frm, "CntFP")
    End Function

    ' A function key pressed on the form; returns the texts of the message boxes it shows.
    Protected Shared Function Key(frm As Form, intKey As Integer, Optional reply As DialogResult = DialogResult.OK,
                                  Optional strFile As String = Nothing, Optional other As Action(Of Form) = Nothing) As List(Of String)
        ' cntFkey_Down_Chk is called directly with intKey, standing in for the key press.
        Return Modal(Sub() Panel(frm).cntFkey_Down_Chk(intKey), reply, strFile, other)
    End Function

    Protected Shared Function Grid(frm As Form) As DataGridView
        Return Ctl(Of DataGridView)(frm, "dgvBody")
    End Function

    Protected Shared Function Column(frm As Form, intCol As Integer) As String()
        Return Grid(frm).Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(intCol).Value.ToString).ToArray()
    End Function

    Protected Shared Sub Raise(ctrl As Control, strMethod As String, e As EventArgs)
        ' Calls a non-public instance method by name with e; a wrong name leaves GetMethod
        ' returning Nothing, so Invoke throws.
        ctrl.GetType().GetMethod(strMethod, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ctrl, {e})
    End Sub

    ' Runs act. Each modal window that opens meanwhile is answered: a message box with reply (its
    ' text is returned), the save-file dialog with strFile (Nothing: cancel), any other form by other.
    Protected Shared Function Modal(act As Action, Optional reply As DialogResult = DialogResult.OK, Optional strFile As String = Nothing,
                                    Optional other As Action(Of Form) = Nothing) As List(Of String)
        Dim lstText As New List(Of String)
        Dim lstSeen As New List(Of Form)
        ' A WinForms Timer ticks on the UI thread, so it still fires while a dialog's own modal
        ' loop runs inside act.
        Dim tmr As New Timer With {.Interval = 300}
        AddHandler tmr.Tick,
            Sub()
                ' lstSeen ensures each dialog is handled once, even if it stays open across
                ' several ticks.
                For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal AndAlso Not lstSeen.Contains(x)).ToList()
                    lstSeen.Add(f)
                    If f.GetType().Name = "MessageBoxForm" Then
                        ' The box's text is read from its private msgbox_text field by reflection.
                        lstText.Add(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f).ToString)
                        f.DialogResult = reply
                    ElseIf f.GetType().Name = "DialogForm" Then
                        Dim lstCtl = All(f)
                        If strFile Is Nothing Then
                            f.DialogResult = DialogResult.Cancel
                        Else
                            ' Only controls whose exact type is ComboBox count; the last one found
                            ' takes the file path.
                            lstCtl.OfType(Of ComboBox).Where(Function(c) c.GetType() Is GetType(ComboBox)).Last().Text = strFile
                            lstCtl.OfType(Of Button).First(Function(b) b.Text = "Save").PerformClick()
                        End If
                    ElseIf other IsNot Nothing Then
                        other(f)
                    End If
                Next
            End Sub
        tmr.Start()
        Try
            act()
            ' Pumping after act returns gives the timer a few more ticks for dialogs opened late.
            Pump()
        Finally
            ' Disposing stops the timer, so it cannot answer dialogs opened by later steps.
            tmr.Dispose()
        End Try
        Return lstText
    End Function

    Protected Shared Function All(c As Control) As List(Of Control)
        ' Depth-first: each control comes before its descendants, and c itself is excluded.
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(All(x))).ToList()
    End Function

    Protected Shared Function PdfText(strFile As String) As String
        ' Runs the external pdftotext tool; "-" sends the text to standard output, which is read
        ' to the end before the process is disposed.
        Using p = Process.Start(New ProcessStartInfo("pdftotext", """" & strFile & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Return p.StandardOutput.ReadToEnd()
        End Using
    End Function

End Class
