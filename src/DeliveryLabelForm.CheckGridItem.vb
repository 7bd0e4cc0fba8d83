Option Strict On

Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Forms

Partial Public Class DeliveryLabelForm
    Inherits BaseForm

#Region " ++++ 親クラスメソッド ++++ "

#Region "********************************************************************************"
    ''' <summary>
    ''' グリッド項目チェック処理
    ''' </summary>
    ''' <returns>チェック結果</returns>
    '''********************************************************************************
#End Region
    ''' <summary>
    ''' Checks one edited cell against the rules for its column caption. Each failing rule shows
    ''' one modal error box and returns False at once, so a call shows at most one message and
    ''' the remaining rules for that column are not reached. Apart from the header row, which
    ''' passes at once, True comes only from the base check at the end, after every rule for the
    ''' column has passed. Every rule reads frgGrid;
    ''' argGrid is only handed on to the base class.
    ''' </summary>
    Protected Overrides Function CheckGridItem(ByVal argGrid As Object, ByVal argRow As Integer, ByVal argCol As Integer) As Boolean
        '--------------------------------------------------
        ' 事前チェック
        '--------------------------------------------------
        ' 存在確認
        If argRow < 1 Then Return True

        ' vl keeps any leading and trailing spaces. The character checks below test vl.Trim,
        ' but every length check tests the untrimmed vl. So padding passes the character check
        ' yet still counts toward the byte limit. For an 8-byte column, "1234567 " (seven
        ' digits and a space) is 8 bytes and passes, while "12345678 " is 9 bytes and fails.
        Dim vl As String = Core.ReplaceNullValueAsString(frgGrid.Rows.Item(argRow).Item(argCol), String.Empty)
        ' Rules are chosen by the exact caption text. That includes full-width digits, slashes
        ' and brackets, and the half-width spaces inside captions. A caption that matches no
        ' Case goes straight to the base check, so changing a caption in the grid without
        ' changing it here drops that column's rules silently. Select Case runs only the first
        ' matching Case.
        Select Case frgGrid.Cols(argCol).Caption
            ' Pattern used by most columns: character class first, byte length second. A value
            ' that is both too long and has disallowed characters reports the character
            ' message; the length message appears only once the characters pass. E0742019202
            ' receives the column caption as its argument, while E0742019016 receives none and
            ' so cannot name the column.
            Case "出荷元会員番号"
                ' The trimmed value goes to the character check, so "  AB12  " is judged as "AB12"
                ' here while the length check below counts all 8 bytes of the untrimmed text.
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    ' The caption is passed as the message argument, so this box names 出荷元会員番号.
                    ' Every character-check failure below builds its message the same way.
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    ' An early False ends the whole check; MyBase.CheckGridItem at the end is not
                    ' called for this cell.
                    Return False
                End If
                ' The limit is compared with >, so a value of exactly 8 bytes passes and 9
                ' fails.
                If Core.LpcLengthB(vl) > 8 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    ' This return also skips the base check, so the base class never sees a value
                    ' that is too long for this column.
                    Return False
                End If
            ' 4-byte limit: "ABCD" passes, "ABCDE" fails.
            Case "出荷元PC ID"
                ' The caption contains a half-width space between PC and ID, so a grid caption
                ' written without that space would skip this Case.
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                If Core.LpcLengthB(vl) > 4 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' 30-byte limit, digits and letters only.
            Case "出荷元ログイングループID"
                ' Group IDs are tested for characters first; a value with a bad character and more
                ' than 30 bytes shows only the character message.
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' The untrimmed value is counted, so 30 characters plus one trailing space make 31
                ' bytes and fail here even though the trimmed text would fit.
                If Core.LpcLengthB(vl) > 30 Then
                    MessageBox.Show(MessageManger.GetMessage("E0742019016"), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
            ' Only the byte length is limited here; no character rule applies in this method.
            Case "出荷元ログインユーザーID"
                ' With no character rule, any text passes as long as it is at most 30 bytes: 30
                ' one-byte characters pass, 31 fail.
                If Core.LpcLengthB(vl) > 30 Then
                    MessageBox.Show(MessageManger.GetMessage("E0742019016"), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
            ' Group name: length only, up to 70 bytes.
            Case "出荷元ログイングループ名"
                ' At 70 bytes this is the widest limit among the 出荷元 columns; 71 one-byte
                ' characters fail.
                If Core.LpcLengthB(vl) > 70 Then
                    MessageBox.Show(MessageManger.GetMessage("E0742019016"), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If

            ' Postal-code columns use Validator.IsZip for the format and report E0742019216
            ' with the caption. The 8-byte limit fits seven digits plus one hyphen: "123-4567"
            ' is 8 bytes.
            Case "出荷元郵便番号"
                ' The format check runs on trimmed text, so "123-4567 " can pass IsZip while still
                ' failing the 8-byte rule below as 9 bytes.
                If Not Validator.IsZip(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019216", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' Only the length message appears once IsZip has passed; a value that fails both
                ' shows E0742019216 alone.
                If Core.LpcLengthB(vl) > 8 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Phone columns use Validator.IsTel and the same message as postal codes, with a
            ' 20-byte limit here.
            Case "出荷元電話番号"
                ' The phone check also gets trimmed text, so leading or trailing spaces never
                ' cause E0742019216 by themselves.
                If Not Validator.IsTel(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019216", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' A 20-character number passes; the same number with one trailing space is 21
                ' bytes and fails here.
                If Core.LpcLengthB(vl) > 20 Then
                    MessageBox.Show(MessageManger.GetMessage("E0742019016"), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
            ' 11-byte code, digits and letters only.
            Case "出荷元住所-JIS１１"
                ' The caption joins 出荷元住所 and JIS with a half-width hyphen and ends in full-width
                ' digits, so it matches only that exact text.
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' Eleven one-byte characters pass; "123456789012" at 12 bytes fails.
                If Core.LpcLengthB(vl) > 11 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' The house-number part takes the character rule, unlike the building-name part
            ' further down, which is limited by length only.
            Case "出荷元住所-番地"
                ' A value that fails here stops before its length is looked at, so the user fixes
                ' characters first and length second.
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' Up to 50 bytes of untrimmed text; 50 characters plus a leading space make 51 and
                ' fail.
                If Core.LpcLengthB(vl) > 50 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' This part follows the same rule as 出荷元住所-番地: the character check, then at most 50
            ' bytes.
            Case "出荷元住所-号"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' The same 50-byte limit as the 番地 part, counted on the untrimmed value.
                If Core.LpcLengthB(vl) > 50 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Building name is free text, limited only to 50 bytes.
            Case "出荷元住所-ビル名"
                ' With no character rule, any text up to 50 bytes passes, including characters the
                ' 番地 and 号 parts would reject.
                If Core.LpcLengthB(vl) > 50 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' 15-byte code, digits and letters only.
            Case "お届け先グループコード"
                ' Characters are tested before length; a 16-character code with a bad character
                ' reports only E0742019202.
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' 15 one-byte characters pass and 16 fail; trailing spaces count toward the 16.
                If Core.LpcLengthB(vl) > 15 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If

            ' Only a 9-byte limit; characters are not checked.
            Case "処理番号"
                ' "123456789" is 9 bytes and passes, "1234567890" fails. Any characters are
                ' accepted, so the content is not checked here.
                If Core.LpcLengthB(vl) > 9 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            Case "お客様側管理番号"
                ' This column also accepts half-width spaces besides digits, letters and
                ' symbols. Because vl.Trim is tested, only inner spaces matter to the
                ' character rule, while edge spaces still count toward the 15-byte limit.
                If Not Validator.IsDigitOrLetterOrSymbolOrHalfSpace(vl.Trim) Then
                    ' The message argument is the column caption, as for the other character
                    ' checks, although the allowed set here is wider.
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' A 15-character value with one trailing space is 16 bytes and fails here, even
                ' though the trimmed text passed the character rule above.
                If Core.LpcLengthB(vl) > 15 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Tracking numbers: digits and letters, up to 20 bytes.
            Case "追跡番号"
                ' The trimmed value is tested, so spaces at either end pass here and are caught
                ' only by the byte count below.
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' "12345678901234567890" is 20 bytes and passes; one more character fails.
                If Core.LpcLengthB(vl) > 20 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' This column gets the same rule as 追跡番号: digits and letters, then at most 20 bytes.
            Case "代表追跡番号"
                ' A failure shows the caption 代表追跡番号, which keeps the two tracking columns apart
                ' in the message.
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' 20 bytes, the same as 追跡番号, so a value that fits one column fits the other.
                If Core.LpcLengthB(vl) > 20 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Date-like columns share this rule: digits and letters, at most 8 bytes, so an
            ' 8-digit value fits exactly and a 9-digit one fails.
            Case "受付日"
                ' The content is not checked as a calendar date here; any 8 digits or letters pass
                ' both checks.
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' "12345678" passes and "123456789" fails, counted before trimming.
                If Core.LpcLengthB(vl) > 8 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Same rule as 受付日: the character check, then at most 8 bytes.
            Case "発送予定日"
                ' Only the character class is tested; the order of digits is not checked.
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' At most 8 bytes, so " 12345678" with a leading space fails as 9.
                If Core.LpcLengthB(vl) > 8 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' 2-byte limit: "12" passes, "123" fails.
            Case "発送予定時間区分"
                ' The trimmed value is checked, so " 12" passes here but is 3 bytes and fails the
                ' 2-byte rule below.
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                If Core.LpcLengthB(vl) > 2 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Same 8-byte date rule as 受付日 and 発送予定日.
            Case "発送日"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' "12345678" fits exactly and any ninth byte fails.
                If Core.LpcLengthB(vl) > 8 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Another 8-byte column with the same character and length checks as the date columns
            ' above.
            Case "出荷期限日"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' Nine bytes fail, so "12345678 " with a trailing space is rejected.
                If Core.LpcLengthB(vl) > 8 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' This column follows the 出荷期限日 rule unchanged.
            Case "到着期限日"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' At most 8 bytes counted on the untrimmed value.
                If Core.LpcLengthB(vl) > 8 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag columns: after the character check, anything longer than 1 byte
            ' fails, so "1" passes and "10" fails. Many columns below use this same rule.
            Case "郵便種別"
                ' A one-byte flag column: the character rule comes first, then a one-byte limit.
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' " 1" passes the trimmed character check but is 2 bytes and fails here.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Same one-byte flag rule as 郵便種別.
            Case "保冷種別"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' Any second byte, including a trailing space, fails this column.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' The caption uses a full-width slash, so a caption typed with a half-width slash
            ' would skip these rules.
            Case "元／着払い種別"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' One byte at most, so "12" fails.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag, the same as the other 種別 columns above.
            Case "代引種別"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' A value such as "1 " fails here as 2 bytes.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' The caption has a full-width slash between 書留 and セキュリティ and must match exactly.
            Case "書留／セキュリティ種別"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' One-byte limit on the untrimmed value.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Unlike most code columns, symbols are allowed here, up to 20 bytes.
            Case "送り状種別"
                ' The wider character class lets symbols through that IsDigitOrLetter would reject
                ' in the other 種別 columns.
                If Not Validator.IsDigitOrLetterOrSymbol(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' 20 bytes at most; 21 one-byte characters fail.
                If Core.LpcLengthB(vl) > 20 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            Case "お届け先コード"
                ' The test is the same IsDigitOrLetter as the other code columns, so only the
                ' message differs.
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    ' This column and ご依頼主コード report E0742019215 for a bad character instead
                    ' of E0742019202; the test itself is the same IsDigitOrLetter.
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019215", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' 15 bytes at most, counted before trimming.
                If Core.LpcLengthB(vl) > 15 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' This is the only postal-code column with a required rule; the sender and pickup
            ' postal codes skip it.
            Case "お届け先 郵便番号"
                If Core.ReplaceNullValueAsString(frgGrid.Rows(argRow).Item("todoke_kokyaku_zip"), String.Empty).Trim.Length = 0 Then
                    ' E0742019030 gets the label text directly, so the message stays the same even
                    ' if the column caption changes.
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019030", "お届け先 郵便番号"), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If

                ' Reached only when the recipient postal code is non-blank.
                If Not Validator.IsZip(vl.Trim) Then
                    ' The format message uses the live caption, unlike the required message just
                    ' above.
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019216", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' "123-4567" is 8 bytes and passes; "123-4567 " fails as 9.
                If Core.LpcLengthB(vl) > 8 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Recipient address parts are each limited to 50 bytes.
            Case "お届け先 住所"
                ' Only length is checked here, so clearing this cell is not rejected when this
                ' column is checked; the blank-address test runs from 住所３.
                If Core.LpcLengthB(vl) > 50 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            Case "お届け先 住所２"
                ' Length only, 50 bytes; like 住所, it has no required rule of its own.
                If Core.LpcLengthB(vl) > 50 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            Case "お届け先 住所３"
                ' Required-address rule: the row needs some non-blank text across the three
                ' recipient address cells. It runs only when the column being checked is お届け先
                ' 住所３; the お届け先 住所 and 住所２ cases check length only.
                Dim strAdr As String

                ' Each part is read by field name and null becomes an empty string, so a missing
                ' value adds nothing to the joined text.
                strAdr = Core.ReplaceNullValueAsString(frgGrid.Rows(argRow).Item("todoke_kokyaku_adr1"), String.Empty)
                ' The second part is appended directly with no separator, so "A" and "B" join to
                ' "AB".
                strAdr &= Core.ReplaceNullValueAsString(frgGrid.Rows(argRow).Item("todoke_kokyaku_adr2"), String.Empty)
                ' The parts are joined before trimming, so only an all-blank address fails.
                ' "", "  ", "" joins to "  ", which trims to empty and fails. "", "", "1-2"
                ' passes even though the first two parts are empty. String.Trim also strips
                ' the full-width space, so full-width padding alone counts as blank.
                strAdr &= Core.ReplaceNullValueAsString(frgGrid.Rows(argRow).Item("todoke_kokyaku_adr3"), String.Empty)
                ' This runs before the length check of vl, so a missing address reports
                ' E0742019030 with the fixed label お届け先 住所, not the 住所３ caption.
                If strAdr.Trim.Length = 0 Then
                    ' The label is fixed text, so the message refers to the first address column
                    ' even though 住所３ is the cell being checked.
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019030", "お届け先 住所"), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If

                ' The 50-byte limit applies to this cell alone, not to the joined address.
                If Core.LpcLengthB(vl) > 50 Then
                    ' Counted on this cell's untrimmed value, so a long 住所 elsewhere in the row
                    ' cannot make this check fail.
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            Case "お届け先 名"
                ' Length only; the rule that the recipient name is not blank runs from 名２, not
                ' here.
                If Core.LpcLengthB(vl) > 50 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            Case "お届け先 名２"
                ' Same required rule for the recipient name, across 名 and 名２. It runs only
                ' when the 名２ column is checked, and the message names お届け先 名.
                Dim strNm As String

                ' The first name part is read by field name, with null turned into an empty string
                ' before the join.
                strNm = Core.ReplaceNullValueAsString(frgGrid.Rows(argRow).Item("todoke_kokyaku1_nm"), String.Empty)
                ' The two parts are joined with no separator, so the trimmed result is empty only
                ' when both are blank.
                strNm &= Core.ReplaceNullValueAsString(frgGrid.Rows(argRow).Item("todoke_kokyaku2_nm"), String.Empty)
                ' As with the address, "" and "  " join to a blank name and fail, while a
                ' value in either part passes.
                If strNm.Trim.Length = 0 Then
                    ' The fixed label お届け先 名 is used, not the 名２ caption of the cell being
                    ' checked.
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019030", "お届け先 名"), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If

                ' 50 bytes for the 名２ cell alone; the joined name is not measured.
                If Core.LpcLengthB(vl) > 50 Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019016"), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
            ' Furigana columns allow 60 bytes, ten more than the matching name columns.
            Case "お届け先 フリガナ"
                ' Sixty one-byte characters pass and 61 fail.
                If Core.LpcLengthB(vl) > 60 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            Case "お届け先 フリガナ２"
                ' The second furigana part has the same 60-byte limit, checked on its own.
                If Core.LpcLengthB(vl) > 60 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            Case "お届け先 敬称区分"
                ' One-byte flag rule with the standard character message.
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' "1" passes, "10" fails.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            Case "お届け先 電話番号"
                ' The phone format is checked on trimmed text before the length check.
                If Not Validator.IsTel(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019216", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' 20 bytes at most; a 21-byte value fails here only if the format check passed.
                If Core.LpcLengthB(vl) > 20 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Mail address columns accept digits, letters and symbols up to 100 bytes. Beyond
            ' that character class, no address format is checked here.
            Case "お届け先 メールアドレス１"
                ' Only the character class is tested; a value without any particular address shape
                ' can pass.
                If Not Validator.IsDigitOrLetterOrSymbol(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' A 100-byte address passes, and 101 bytes fail.
                If Core.LpcLengthB(vl) > 100 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' The caption order is メール１種別, which differs from the ご依頼主 column spelled メール種別１.
            Case "お届け先 メール１種別"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' One byte at most.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Same rule as メールアドレス１: digits, letters and symbols, then 100 bytes.
            Case "お届け先 メールアドレス２"
                If Not Validator.IsDigitOrLetterOrSymbol(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' 100-byte limit, counted untrimmed.
                If Core.LpcLengthB(vl) > 100 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag for the second mail address.
            Case "お届け先 メール２種別"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' A second byte fails.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag with the usual character check.
            Case "お届け先 局留め区分"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' One byte at most.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Post-office hold postal code: same IsZip and 8-byte rule as the other postal
            ' codes, with no required check.
            Case "お届け先 局留め郵便番号"
                ' The trimmed value must pass IsZip; no non-blank test runs before it, unlike お届け先
                ' 郵便番号.
                If Not Validator.IsZip(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019216", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' "123-4567" fits and any ninth byte fails.
                If Core.LpcLengthB(vl) > 8 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag column.
            Case "郵便局留めメール"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' "1" passes, " 1" fails as 2 bytes.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Same one-byte flag rule as 郵便局留めメール.
            Case "お届け予定メール"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' One byte at most.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag with the standard message.
            Case "ご不在連絡メール"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' Any value longer than one byte fails.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Address code: the character check, then 11 bytes.
            Case "お届け先 住所コード"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' Eleven bytes pass and twelve fail.
                If Core.LpcLengthB(vl) > 11 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Digits and letters only, with a 20-byte limit.
            Case "お届け先 カスタマバーコード"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' Twenty bytes pass, twenty-one fail.
                If Core.LpcLengthB(vl) > 20 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Like お届け先コード, this column reports E0742019215 for a bad character.
            Case "ご依頼主コード"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019215", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' 15 bytes at most.
                If Core.LpcLengthB(vl) > 15 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag.
            Case "ご依頼主 利用者同一区分"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' A second byte fails.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Sender postal code has no required check, unlike the recipient one.
            Case "ご依頼主 郵便番号"
                ' Format first, then 8 bytes, with no required test before them.
                If Not Validator.IsZip(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019216", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' 8 bytes, so "123-4567" is the longest hyphenated form that fits.
                If Core.LpcLengthB(vl) > 8 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Sender address parts: length only, 50 bytes each, with no required rule.
            Case "ご依頼主 住所"
                ' Length only, 50 bytes; a blank sender address is not rejected here.
                If Core.LpcLengthB(vl) > 50 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            Case "ご依頼主 住所２"
                ' Same 50-byte limit as ご依頼主 住所.
                If Core.LpcLengthB(vl) > 50 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            Case "ご依頼主 住所３"
                ' Unlike お届け先 住所３, no blank test runs here, so all three sender address parts may
                ' be empty.
                If Core.LpcLengthB(vl) > 50 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            Case "ご依頼主 名"
                ' Length only; there is no required sender name check in this method.
                If Core.LpcLengthB(vl) > 50 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            Case "ご依頼主 名２"
                ' 50 bytes, measured on this cell alone.
                If Core.LpcLengthB(vl) > 50 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            Case "ご依頼主 フリガナ"
                ' 60 bytes for sender furigana, as for the recipient.
                If Core.LpcLengthB(vl) > 60 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            Case "ご依頼主 フリガナ２"
                ' Same 60-byte limit for the second part.
                If Core.LpcLengthB(vl) > 60 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' The caption is 敬称, not 敬称区分 as on the recipient side; the rule is the same one-byte
            ' flag.
            Case "ご依頼主 敬称"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' One byte at most.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            Case "ご依頼主 電話番号"
                ' Phone format on trimmed text, then length.
                If Not Validator.IsTel(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019216", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' 20 bytes at most.
                If Core.LpcLengthB(vl) > 20 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Symbols are allowed, as in the recipient mail columns.
            Case "ご依頼主 メールアドレス１"
                If Not Validator.IsDigitOrLetterOrSymbol(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' 100 bytes at most.
                If Core.LpcLengthB(vl) > 100 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' The caption order メール種別１ differs from the recipient's メール１種別, so each Case text must
            ' match its own column.
            Case "ご依頼主 メール種別１"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' One byte at most.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Same rule as ご依頼主 メールアドレス１.
            Case "ご依頼主 メールアドレス２"
                If Not Validator.IsDigitOrLetterOrSymbol(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' 100-byte limit.
                If Core.LpcLengthB(vl) > 100 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag for the second sender mail.
            Case "ご依頼主 メール種別２"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' A second byte fails.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag.
            Case "ご依頼主 荷送人指図区分"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' "1" passes and "12" fails.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag with no ご依頼主 prefix in its caption.
            Case "お届け完了メール"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' One byte at most.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag; the caption must match this long text exactly.
            Case "ご依頼主 お届け通知はがき使用区分"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' One byte at most.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Sender address code, same 11-byte rule as the recipient's.
            Case "ご依頼主 住所コード"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' Eleven bytes pass, twelve fail.
                If Core.LpcLengthB(vl) > 11 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Same 20-byte rule as the recipient barcode.
            Case "ご依頼主 カスタマバーコード"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' Twenty bytes at most.
                If Core.LpcLengthB(vl) > 20 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag.
            Case "ご依頼主 メール利用区分"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' A second byte fails.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Pickup-location code: digits and letters, up to 15 bytes.
            Case "集荷先コード"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' Fifteen bytes pass, sixteen fail.
                If Core.LpcLengthB(vl) > 15 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Pickup postal code: format, then 8 bytes, with no required test.
            Case "集荷先 郵便番号"
                If Not Validator.IsZip(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019216", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' 8 bytes at most.
                If Core.LpcLengthB(vl) > 8 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' The pickup address parts are length only, 50 bytes each.
            Case "集荷先 住所"
                If Core.LpcLengthB(vl) > 50 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Same 50-byte limit.
            Case "集荷先 住所２"
                If Core.LpcLengthB(vl) > 50 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' No blank-address test runs for the pickup address.
            Case "集荷先 住所３"
                If Core.LpcLengthB(vl) > 50 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Pickup name, length only.
            Case "集荷先 名"
                If Core.LpcLengthB(vl) > 50 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' 50 bytes for the second part.
            Case "集荷先 名２"
                If Core.LpcLengthB(vl) > 50 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Pickup furigana allows 60 bytes.
            Case "集荷先 フリガナ"
                If Core.LpcLengthB(vl) > 60 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Same 60-byte limit for the second part.
            Case "集荷先 フリガナ２"
                If Core.LpcLengthB(vl) > 60 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag, captioned 敬称 as on the sender side.
            Case "集荷先 敬称"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' One byte at most.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Phone format on trimmed text.
            Case "集荷先 電話番号"
                If Not Validator.IsTel(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019216", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' 20 bytes at most.
                If Core.LpcLengthB(vl) > 20 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Pickup address code, 11 bytes.
            Case "集荷先 住所コード"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' Eleven bytes pass, twelve fail.
                If Core.LpcLengthB(vl) > 11 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Order number: digits and letters, up to 10 bytes.
            Case "受注番号"
                ' The character check runs before the 10-byte limit below.
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' "1234567890" passes and "12345678901" fails.
                If Core.LpcLengthB(vl) > 10 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Same 8-byte date-style rule as 受付日.
            Case "注文日"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' Nine bytes fail.
                If Core.LpcLengthB(vl) > 8 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' The handling flags from here share the one-byte rule.
            Case "こわれもの区分"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' One byte at most.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag.
            Case "なまもの区分"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' A second byte fails.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag.
            Case "ビン類区分"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' One byte at most.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag.
            Case "逆さま厳禁区分"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' One byte at most.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag.
            Case "下積み厳禁区分"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' A second byte fails.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' 4-byte limit with digits and letters: "9999" passes, "10000" fails.
            Case "商品サイズ／厚さ区分"
                ' The caption uses a full-width slash between サイズ and 厚さ.
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' " 9999" with a leading space is 5 bytes and fails, though the trimmed value
                ' passes the character check.
                If Core.LpcLengthB(vl) > 4 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Weight has only a byte limit; up to 5 bytes, so "99999" passes and "100000"
            ' fails.
            Case "重量（ｇ）"
                If Core.LpcLengthB(vl) > 5 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' The caption has full-width parentheses around ｇ, the same as 重量（ｇ）.
            Case "閾値重量（ｇ）"
                ' Five bytes at most; with no character rule, non-digits up to that length also
                ' pass.
                If Core.LpcLengthB(vl) > 5 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag.
            Case "重量ゆうパック区分"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' One byte at most.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Price: digits and letters, at most 7 bytes. "9999999" passes, "10000000" fails.
            Case "貨物価格"
                ' Characters are tested before the 7-byte limit.
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                If Core.LpcLengthB(vl) > 7 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Length only, 7 bytes.
            Case "書留 損害要償額"
                ' With no character rule, any 7-byte text passes.
                If Core.LpcLengthB(vl) > 7 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' The caption uses a middle dot between 速達 and 配達日指定.
            Case "速達・配達日指定種別"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' One byte at most.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If

            ' The caption has a full-width slash; the rule is the 8-byte date-style rule.
            Case "配達指定日／希望日"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' 8 bytes at most.
                If Core.LpcLengthB(vl) > 8 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag.
            Case "配達指定日曜日種別"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' A second byte fails.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag.
            Case "差出方法区分"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' One byte at most.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' The discount flags from here share the one-byte rule.
            Case "ゆうパック往復割引"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' One byte at most.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag.
            Case "ゆうパック数量割引"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' A second byte fails.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag.
            Case "ゆうパック複数個割引"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' One byte at most.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag.
            Case "ゆうパック同一割引"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' One byte at most.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag.
            Case "ゆうパック政策運賃割引"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' A second byte fails.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Code column with the character check and a 20-byte limit.
            Case "セット商品コード"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' Twenty bytes pass, twenty-one fail.
                If Core.LpcLengthB(vl) > 20 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag.
            Case "セット商品名ラベル印字区分"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' One byte at most.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Count columns: length only, up to 4 bytes, so "9999" is the largest all-digit
            ' value that fits.
            Case "総個数"
                If Core.LpcLengthB(vl) > 4 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            Case "複数個口数"
                ' Same 4-byte length-only rule as 総個数.
                If Core.LpcLengthB(vl) > 4 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Article names and free items are free text limited to 50 bytes.
            Case "記事名１"
                ' Length only, 50 bytes.
                If Core.LpcLengthB(vl) > 50 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            Case "記事名２"
                ' Same 50-byte limit.
                If Core.LpcLengthB(vl) > 50 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' The free items use full-width digits in their captions, so フリー項目01 with half-width
            ' digits would not match.
            Case "フリー項目０１"
                If Core.LpcLengthB(vl) > 50 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' 50 bytes, length only.
            Case "フリー項目０２"
                If Core.LpcLengthB(vl) > 50 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' 50 bytes, length only.
            Case "フリー項目０３"
                If Core.LpcLengthB(vl) > 50 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' 50 bytes, length only.
            Case "フリー項目０４"
                If Core.LpcLengthB(vl) > 50 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' 50 bytes, length only.
            Case "フリー項目０５"
                If Core.LpcLengthB(vl) > 50 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' 50 bytes, length only.
            Case "フリー項目０６"
                If Core.LpcLengthB(vl) > 50 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' 50 bytes, length only.
            Case "フリー項目０７"
                If Core.LpcLengthB(vl) > 50 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' 50 bytes, length only.
            Case "フリー項目０８"
                If Core.LpcLengthB(vl) > 50 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' 50 bytes, length only.
            Case "フリー項目０９"
                If Core.LpcLengthB(vl) > 50 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' The last free item has the same 50-byte limit.
            Case "フリー項目１０"
                If Core.LpcLengthB(vl) > 50 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag.
            Case "空港利用区分"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' One byte at most.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Airline and flight names: length only, 20 bytes.
            Case "航空会社名"
                If Core.LpcLengthB(vl) > 20 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            Case "利用便名"
                ' Same 20-byte length-only rule as 航空会社名.
                If Core.LpcLengthB(vl) > 20 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag.
            Case "レジャー区分"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' A second byte fails.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' The caption has a middle dot; the rule is the 8-byte date-style rule.
            Case "プレー・搭乗日"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' 8 bytes at most.
                If Core.LpcLengthB(vl) > 8 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' 2-byte limit after the character check.
            Case "プレー・搭乗時間"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' "12" passes, " 12" fails as 3 bytes.
                If Core.LpcLengthB(vl) > 2 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Unlike the count columns 総個数 and 複数個口数, this count also has a character rule.
            Case "クラブ本数"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' Four bytes at most.
                If Core.LpcLengthB(vl) > 4 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' 8-byte date-style rule.
            Case "復路集荷日"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' Nine bytes fail.
                If Core.LpcLengthB(vl) > 8 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag.
            Case "送状発行場所区分"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' One byte at most.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' The 出荷先 columns mirror the 出荷元 columns above with the same rules and limits,
            ' except 出荷先電話番号.
            Case "出荷先会員番号"
                ' Same rule as 出荷元会員番号: characters, then 8 bytes.
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' Eight bytes pass, nine fail.
                If Core.LpcLengthB(vl) > 8 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' The caption has the half-width space between PC and ID, as on the 出荷元 side.
            Case "出荷先PC ID"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' Four bytes at most.
                If Core.LpcLengthB(vl) > 4 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Same 30-byte rule as 出荷元ログイングループID.
            Case "出荷先ログイングループID"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' 30 bytes, counted untrimmed.
                If Core.LpcLengthB(vl) > 30 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Length only, 30 bytes.
            Case "出荷先ログインユーザーID"
                If Core.LpcLengthB(vl) > 30 Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019016"), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
            ' Length only, 70 bytes.
            Case "出荷先ログイングループ名"
                If Core.LpcLengthB(vl) > 70 Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019016"), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
            ' Postal format on trimmed text, then 8 bytes, with no required test.
            Case "出荷先郵便番号"
                If Not Validator.IsZip(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019216", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' 8 bytes at most.
                If Core.LpcLengthB(vl) > 8 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' The phone format check is the same as the other phone columns; only the limit below
            ' differs.
            Case "出荷先電話番号"
                If Not Validator.IsTel(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019216", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' Unlike the other phone columns, this one allows 15 bytes rather than 20.
                If Core.LpcLengthB(vl) > 15 Then
                    ' A 16-byte number that passes every other phone column fails here.
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' The caption has a half-width hyphen and full-width digits, as on the 出荷元 side.
            Case "出荷先住所-JIS１１"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' Eleven bytes at most.
                If Core.LpcLengthB(vl) > 11 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Character check, then 50 bytes.
            Case "出荷先住所-番地"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' 50 bytes at most.
                If Core.LpcLengthB(vl) > 50 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Same rule as 出荷先住所-番地.
            Case "出荷先住所-号"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' 50 bytes at most.
                If Core.LpcLengthB(vl) > 50 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Building name, length only, 50 bytes.
            Case "出荷先住所-ビル名"
                If Core.LpcLengthB(vl) > 50 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag.
            Case "出荷先送状発行通知区分"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' One byte at most.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Notification mail address: digits, letters and symbols, up to 100 bytes.
            Case "出荷先送状発行通知メールアドレス"
                ' Symbols are allowed, as in the other mail columns.
                If Not Validator.IsDigitOrLetterOrSymbol(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' 100 bytes pass, 101 fail.
                If Core.LpcLengthB(vl) > 100 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag.
            Case "支店連携区分"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' A second byte fails.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Cash-on-delivery amount columns: length only, 7 bytes, so "9999999" fits and
            ' "10000000" fails.
            Case "代引金額"
                If Core.LpcLengthB(vl) > 7 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            Case "代引消費税金額"
                ' Same 7-byte length-only rule as 代引金額.
                If Core.LpcLengthB(vl) > 7 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            Case "代引課税対象額"
                ' 7 bytes, length only.
                If Core.LpcLengthB(vl) > 7 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            Case "代引印紙税額"
                ' 7 bytes, length only.
                If Core.LpcLengthB(vl) > 7 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            Case "代引送金手数料"
                ' 7 bytes, length only.
                If Core.LpcLengthB(vl) > 7 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            Case "代引送金金額"
                ' 7 bytes, length only.
                If Core.LpcLengthB(vl) > 7 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag.
            Case "代引送金方法区分"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' One byte at most.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Fare and fee columns: length only, 9 bytes, so "999999999" is the largest
            ' all-digit value that fits.
            Case "往路運賃"
                If Core.LpcLengthB(vl) > 9 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            Case "復路運賃"
                ' Same 9-byte length-only rule as 往路運賃.
                If Core.LpcLengthB(vl) > 9 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            Case "基本料金小計"
                ' 9 bytes, length only.
                If Core.LpcLengthB(vl) > 9 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            Case "割増金額"
                ' 9 bytes, length only.
                If Core.LpcLengthB(vl) > 9 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' The caption uses a middle dot; the rule is 9 bytes, length only.
            Case "速達・配達日指定料金内訳"
                If Core.LpcLengthB(vl) > 9 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            Case "保冷料金内訳"
                ' 9 bytes, length only.
                If Core.LpcLengthB(vl) > 9 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            Case "割引金額"
                ' With no character rule, a sign or other text within 9 bytes also passes.
                If Core.LpcLengthB(vl) > 9 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            Case "郵便料金小計"
                ' 9 bytes, length only.
                If Core.LpcLengthB(vl) > 9 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            Case "書留料金"
                ' 9 bytes, length only.
                If Core.LpcLengthB(vl) > 9 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            Case "資材料"
                ' 9 bytes, length only.
                If Core.LpcLengthB(vl) > 9 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            Case "代引引換手数料"
                ' 9 bytes, length only.
                If Core.LpcLengthB(vl) > 9 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            Case "調整額"
                ' 9 bytes, length only.
                If Core.LpcLengthB(vl) > 9 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            Case "その他料金小計"
                ' 9 bytes, length only.
                If Core.LpcLengthB(vl) > 9 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            Case "運賃消費税"
                ' 9 bytes, length only.
                If Core.LpcLengthB(vl) > 9 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            Case "領収金額計"
                ' The last fee column uses the same 9-byte limit.
                If Core.LpcLengthB(vl) > 9 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Length only, 2 bytes.
            Case "不在留め置き期間"
                If Core.LpcLengthB(vl) > 2 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' This one-byte flag also accepts symbols.
            Case "郵便番号エラー区分"
                ' This uses the wider class with symbols, unlike the other one-byte flags.
                If Not Validator.IsDigitOrLetterOrSymbol(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' Whatever the class, only one byte fits.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Character check, then 2 bytes.
            Case "業種区分"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' "12" passes, "123" fails.
                If Core.LpcLengthB(vl) > 2 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If

            ' 3-byte code, digits and letters only.
            Case "貨物商品コード"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' Three bytes pass, four fail.
                If Core.LpcLengthB(vl) > 3 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag.
            Case "特殊輸送区分"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' One byte at most.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Character check, then 7 bytes.
            Case "仕分番号"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' Seven bytes pass, eight fail.
                If Core.LpcLengthB(vl) > 7 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' 6-byte code, digits and letters only.
            Case "配達店コード"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' Six bytes pass, seven fail.
                If Core.LpcLengthB(vl) > 6 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Character check, then 2 bytes.
            Case "着運賃ブロック"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' Two bytes at most.
                If Core.LpcLengthB(vl) > 2 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag.
            Case "支払方法区分"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' One byte at most.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag.
            Case "適用特別料金種別"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' A second byte fails.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag.
            Case "料金体系区分"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' One byte at most.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Length only, 5 bytes, the same as the weight columns.
            Case "料金計算用サイズまたは重量"
                If Core.LpcLengthB(vl) > 5 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag.
            Case "料金計算区分"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' One byte at most.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag.
            Case "料金計算エラー区分"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' A second byte fails.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag.
            Case "消費税課税負担者区分"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' One byte at most.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag.
            Case "消費税計算区分"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' One byte at most.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag.
            Case "引換金計算種別"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' A second byte fails.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If

            ' Same postal-code rule as above: IsZip, then 8 bytes.
            Case "差出／集荷局 郵便番号"
                If Not Validator.IsZip(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019216", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' 8 bytes at most.
                If Core.LpcLengthB(vl) > 8 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Character check, then 2 bytes.
            Case "差出／集荷地 都道府県コード"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' Two bytes pass, three fail.
                If Core.LpcLengthB(vl) > 2 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' The caption begins with the half-width "(仮)" and matches only that exact text.
            Case "(仮)差出／集荷地 市区町村コード"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' Three bytes pass, four fail.
                If Core.LpcLengthB(vl) > 3 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag.
            Case "地帯区分"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' One byte at most.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag.
            Case "交付種別"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' A second byte fails.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Account columns: digits and letters, up to 14 bytes.
            Case "振替口座"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' Fourteen bytes pass, fifteen fail.
                If Core.LpcLengthB(vl) > 14 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Same 14-byte rule as 振替口座.
            Case "総合口座"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' 14 bytes at most.
                If Core.LpcLengthB(vl) > 14 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Consolidated cash-on-delivery amounts allow 9 bytes, two more than the per-item
            ' amounts.
            Case "代引まとめ精算 代引送金手数料"
                If Core.LpcLengthB(vl) > 9 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            Case "代引まとめ精算 代引送金金額"
                ' Same 9-byte length-only rule.
                If Core.LpcLengthB(vl) > 9 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' 8-byte date-style rule.
            Case "代引まとめ精算データ書き込み日付"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' Nine bytes fail.
                If Core.LpcLengthB(vl) > 8 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' 8-byte date-style rule.
            Case "代引まとめ 代金入金日付"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' 8 bytes at most.
                If Core.LpcLengthB(vl) > 8 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' 8-byte date-style rule.
            Case "代引まとめ 計理日付"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' Nine bytes fail.
                If Core.LpcLengthB(vl) > 8 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag.
            Case "代引まとめ決済種別"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' One byte at most.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Character check, then 2 bytes.
            Case "配達ステータス集約コード"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' Two bytes at most.
                If Core.LpcLengthB(vl) > 2 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Character check, then 4 bytes.
            Case "配達ステータス明細コード"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' Four bytes pass, five fail.
                If Core.LpcLengthB(vl) > 4 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag.
            Case "出荷元先区分"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' One byte at most.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag.
            Case "入力区分"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' A second byte fails.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag.
            Case "入力補助区分"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' One byte at most.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' One-byte flag.
            Case "運賃使用区分"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' A second byte fails.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' The caption uses half-width parentheses around 承認, while the （集約前） captions below
            ' use full-width ones.
            Case "ゆうメール特別(承認)使用区分"
                If Not Validator.IsDigitOrLetter(vl.Trim) Then
                    MessageBox.Show( _
                    MessageManger.GetMessage("E0742019202", frgGrid.Cols(argCol).Caption), _
                    "エラー", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                    Return False
                End If
                ' One byte at most.
                If Core.LpcLengthB(vl) > 1 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Pre-aggregation count columns keep the same 4-byte limit as the aggregated ones.
            Case "総個数（集約前）"
                If Core.LpcLengthB(vl) > 4 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            Case "複数個口数・荷札枚数（集約前）"
                ' The caption has a middle dot and full-width parentheses; the rule is 4 bytes,
                ' length only.
                If Core.LpcLengthB(vl) > 4 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Pre-aggregation amount columns allow 8 bytes, one more than 代引金額 and 貨物価格 at 7.
            Case "代引金額（集約前）"
                If Core.LpcLengthB(vl) > 8 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            Case "代引消費税金額（集約前）"
                ' 8 bytes, length only.
                If Core.LpcLengthB(vl) > 8 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            Case "貨物価格（集約前）"
                ' 8 bytes here, while the aggregated 貨物価格 allows 7 and also has a character rule.
                If Core.LpcLengthB(vl) > 8 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            Case "重量（ｇ）（集約前）"
                ' 5 bytes, length only, the same as the aggregated weight.
                If Core.LpcLengthB(vl) > 5 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            Case "閾値重量（ｇ）（集約前）"
                ' 5 bytes, length only.
                If Core.LpcLengthB(vl) > 5 Then
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
            ' Length only, 7 bytes, the same as the aggregated 書留 損害要償額.
            Case "書留 損害要償額（集約前）"
                If Core.LpcLengthB(vl) > 7 Then
                    ' A value longer than 7 bytes fails here. This is the last Case, so any
                    ' caption not listed above falls through to the base check.
                    MessageBox.Show( _
                        MessageManger.GetMessage("E0742019016"), _
                        "エラー", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                    Return False
                End If
        End Select

        ' Reached only when the column's own rules all passed or no Case matched. The base
        ' class result becomes this method's result, so the base check can still reject the
        ' value.
        Return MyBase.CheckGridItem(argGrid, argRow, argCol)

    End Function


#End Region

End Class
