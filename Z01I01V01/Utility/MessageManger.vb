Imports System.IO
Imports System.Text

Namespace Utility

    ''' <summary>
    ''' メッセージ管理（埋め込みリソース Messages.txt：コード［TAB］本文）
    ''' </summary>
    Public Class MessageManger

#Region " ++++ 変数 ++++ "
        ''' <summary>メッセージコード → 本文</summary>
        Private Shared m_Messages As Dictionary(Of String, String)
#End Region

#Region " ++++ メッセージ取得 ++++ "
        ''' <summary>
        ''' メッセージを取得する。本文の {0} {1} … に引数を埋め込む（足りない引数は空文字）
        ''' </summary>
        ''' <param name="argMessageId">メッセージコード</param>
        ''' <param name="argParams">埋め込む値</param>
        ''' <returns>メッセージ本文（未登録のコードはコードそのもの）</returns>
        Public Shared Function GetMessage(ByVal argMessageId As String, ByVal ParamArray argParams As String()) As String
            ' Loaded once, on first use, and kept for the life of the process; if the resource is
            ' missing, the dictionary stays empty, and every call returns its code.
            If m_Messages Is Nothing Then m_Messages = LoadMessages()
            Dim text As String = Nothing
            ' Nothing returns Nothing, and an unknown code returns the code unchanged, without
            ' formatting.
            If argMessageId Is Nothing OrElse Not m_Messages.TryGetValue(argMessageId, text) Then Return argMessageId

            ' Always ten values, for {0} to {9}; missing arguments become empty strings and extra
            ' arguments past ten are ignored. For example, GetMessage(id, "ファイル") fills {0} and
            ' blanks {1} to {9}.
            Dim values(9) As Object
            For i As Integer = 0 To values.Length - 1
                values(i) = String.Empty
                If argParams IsNot Nothing AndAlso i < argParams.Length Then values(i) = argParams(i)
            Next
            ' Literal braces in a message text must be doubled, and a placeholder of {10} or above
            ' throws FormatException.
            Return String.Format(text, values)
        End Function

        ''' <summary>
        ''' Messages.txt を読み込む
        ''' </summary>
        Private Shared Function LoadMessages() As Dictionary(Of String, String)
            Dim messages As New Dictionary(Of String, String)
            ' The manifest resource name must be exactly "Messages.txt".
            Using stream As Stream = GetType(MessageManger).Assembly.GetManifestResourceStream("Messages.txt")
                If stream Is Nothing Then Return messages
                Using reader As New StreamReader(stream, Encoding.UTF8)
                    ' Reads to the end of the stream, one message per line.
                    Do While reader.Peek() > -1
                        ' Lines without a tab are skipped; text after a second tab is dropped; the
                        ' code is trimmed but the body is not; a repeated code keeps the last
                        ' line's body.
                        Dim item As String() = reader.ReadLine().Split(ControlChars.Tab)
                        If item.Length >= 2 Then messages(item(0).Trim) = item(1)
                    Loop
                End Using
            End Using
            Return messages
        End Function
#End Region

    End Class

End Namespace
