''****************************************************************************************************
''**
''** 機能　:  入力用テキストボックス（バイト数上限・半角のみ・書式・全選択・Enter で次へ）
''**
'' ***************************************************************************************************
Public Class NnsTextBox
    Inherits TextBox

    Public Enum USE_MODE
        ALL
        HALF
    End Enum

    Public Enum CHAR_MODE
        ALL
    End Enum

    ''' <summary>
    ''' Only NnsMode, NnsMaxByte, NnsNextFocus, NnsSelAll and NnsFormat change behaviour inside this
    ''' class; the other properties are only held here for callers to read.
    ''' </summary>
    Public Property NnsCharMode As CHAR_MODE
    Public Property NnsDecimal As Integer
    Public Property NnsDefault As String
    Public Property NnsErrValue As Boolean
    Public Property NnsExitCheck As Boolean
    Public Property NnsFormat As String
    Public Property NnsMaxByte As Integer
    Public Property NnsMaxValue As Decimal
    Public Property NnsMinValue As Decimal
    Public Property NnsMode As USE_MODE
    Public Property NnsMsg As String
    Public Property NnsNextFocus As Boolean
    Public Property NnsOnlyChar As String
    Public Property NnsSelAll As Boolean
    Public Property Nnsﾏｲﾅｽ As Boolean

    ''' <summary>
    ''' Shared Shift_JIS encoding used by OnKeyPress to count bytes, so a full-width character
    ''' counts as 2 bytes and a half-width one as 1 against NnsMaxByte.
    ''' </summary>
    Private Shared ReadOnly mencSJIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")

    '*** 半角のみ（HALF）と Shift_JIS でのバイト数上限
    Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
        ' Control characters such as Backspace skip both checks, so editing keys always get
        ' through.
        If Not Char.IsControl(e.KeyChar) Then
            Dim intByte As Integer = mencSJIS.GetByteCount(e.KeyChar)
            ' Setting Handled drops the key; in HALF mode any character that Shift_JIS encodes in
            ' more than one byte is refused.
            If NnsMode = USE_MODE.HALF AndAlso intByte > 1 Then
                e.Handled = True
            ElseIf NnsMaxByte > 0 AndAlso mencSJIS.GetByteCount(Text) - mencSJIS.GetByteCount(SelectedText) + intByte > NnsMaxByte Then
                e.Handled = True
            End If
        End If
        MyBase.OnKeyPress(e)
    End Sub

    '*** Enter で次のコントロールへ
    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        If e.KeyCode = Keys.Enter AndAlso NnsNextFocus Then
            ' Moves forward in tab order to tab-stop controls, including nested ones, and wraps at
            ' the end of the form.
            FindForm().SelectNextControl(Me, True, True, True, True)
            e.Handled = True
        End If
        MyBase.OnKeyDown(e)
    End Sub

    Protected Overrides Sub OnEnter(ByVal e As EventArgs)
        If NnsSelAll Then
            SelectAll()
        End If
        MyBase.OnEnter(e)
    End Sub

    '*** 書式指定時、数値を整形して離れる
    Protected Overrides Sub OnLeave(ByVal e As EventArgs)
        ' Reformats only numeric text, e.g. NnsFormat "#,##0" turns "1234" into "1,234";
        ' non-numeric text, or an empty NnsFormat, leaves the text as typed.
        If NnsFormat <> "" AndAlso IsNumeric(Text) Then
            Text = Format(CDec(Text), NnsFormat)
        End If
        MyBase.OnLeave(e)
    End Sub

End Class
