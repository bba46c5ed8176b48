''****************************************************************************************************
''**
''** 機能　:  ファンクションキーパネル（F1～F12 ボタン、メッセージ、プログレスバー）
''**
'' ***************************************************************************************************
Public Class cntFkeyPanel86
    Inherits UserControl

    ''' <summary>
    ''' Raised with a key number only through cntFkey_Down_Chk, so only keys whose flag is on reach
    ''' the handlers.
    ''' </summary>
    Public Event cntFkey_Down(ByVal e As Integer)

    ''' <summary>
    ''' Arrays are indexed by key number; cntsubFP_Disp reads only entries 1 to 12.
    ''' </summary>
    Public mcntFPintF_FUNC(24) As Boolean
    Public mcntFPstrL_NAME(24) As String
    Public mcntFPstrB_NAME(24) As String
    Public mcntFPcolBColor(24) As Color
    Public mcntFPcolFColor(24) As Color
    Public mcntFPstrMsg As String
    ''' <summary>
    ''' Index 0 is the progress bar maximum and index 1 its value, applied by cntsubFP_Disp(6).
    ''' </summary>
    Public mcntFPintPbar(1) As Integer

    ''' <summary>
    ''' Element 0 stays Nothing, so buttons are addressed directly by key number 1 to 12.
    ''' </summary>
    Private mbtnF(12) As Button
    Private mlblMsg As New Label
    Private mpbrBar As New ProgressBar

    Public Sub New()
        Dim inti As Integer
        Size = New Size(788, 92)
        For inti = 1 To 12
            ' Buttons start disabled and out of tab order, placed 65 pixels apart: F1 at x 3 and
            ' F12 at 11 × 65 + 3 = 718.
            mbtnF(inti) = New Button With {.Tag = inti, .TabStop = False, .Enabled = False,
                                           .Location = New Point((inti - 1) * 65 + 3, 2), .Size = New Size(62, 48)}
            ' The Tag holds the key number, so a click goes through the same flag check as a call
            ' from code.
            AddHandler mbtnF(inti).Click, Sub(sender, e) cntFkey_Down_Chk(CInt(CType(sender, Button).Tag))
            Controls.Add(mbtnF(inti))
        Next
        mlblMsg.SetBounds(3, 56, 520, 30)
        mlblMsg.BorderStyle = BorderStyle.Fixed3D
        mlblMsg.TextAlign = ContentAlignment.MiddleLeft
        mpbrBar.SetBounds(530, 56, 250, 30)
        Controls.Add(mlblMsg)
        Controls.Add(mpbrBar)
    End Sub

    '*** 表示用配列の初期化
    Public Sub mcntFP_Init()
        ' ReDim without Preserve gives fresh arrays (empty names, False flags, empty colours);
        ' nothing changes on screen until cntsubFP_Disp runs.
        ReDim mcntFPintF_FUNC(24)
        ReDim mcntFPstrL_NAME(24)
        ReDim mcntFPstrB_NAME(24)
        ReDim mcntFPcolBColor(24)
        ReDim mcntFPcolFColor(24)
        mcntFPstrMsg = ""
        ReDim mcntFPintPbar(1)
    End Sub

    '*** 表示制御（1＝ボタン／5＝メッセージ／6＝プログレスバー）
    Public Sub cntsubFP_Disp(ByVal intMode As Integer)
        Dim inti As Integer
        ' Any other mode does nothing; callers fill the public fields first, then call with the
        ' matching mode.
        Select Case intMode
            Case 1
                For inti = 1 To 12
                    mbtnF(inti).Text = mcntFPstrL_NAME(inti) & vbCrLf & mcntFPstrB_NAME(inti)
                    mbtnF(inti).BackColor = mcntFPcolBColor(inti)
                    mbtnF(inti).ForeColor = mcntFPcolFColor(inti)
                    mbtnF(inti).Enabled = mcntFPintF_FUNC(inti)
                Next
            Case 5
                mlblMsg.Text = mcntFPstrMsg
                mlblMsg.Refresh()
            Case 6
                ' Maximum is set before Value so that a new value above the old maximum is
                ' accepted; a value outside 0..Maximum makes ProgressBar throw.
                mpbrBar.Maximum = mcntFPintPbar(0)
                mpbrBar.Value = mcntFPintPbar(1)
                mpbrBar.Refresh()
        End Select
    End Sub

    '*** キー n が有効な時だけ cntFkey_Down を上げる
    Public Sub cntFkey_Down_Chk(ByVal intKey As Integer)
        ' Checks the flag array rather than the button's Enabled state, so a call from code for a
        ' key whose flag is False is ignored too.
        If mcntFPintF_FUNC(intKey) Then
            RaiseEvent cntFkey_Down(intKey)
        End If
    End Sub

End Class
