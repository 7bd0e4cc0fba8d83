Imports System.IO
Imports System.Text

Namespace Utility

    ''' <summary>
    ''' エラーログ出力（アプリケーションフォルダの Log\Error_yyyyMMdd.log に追記）
    ''' </summary>
    Public Class WriteErrLog

        ''' <summary>
        ''' 例外をエラーログに書き込む
        ''' </summary>
        ''' <param name="argException">例外</param>
        ''' <param name="argShowMessage">True：例外の内容をメッセージボックスでも表示する</param>
        Public Shared Sub WriteErrLog(ByVal argException As Exception, Optional ByVal argShowMessage As Boolean = False)
            ' The folder is based on the application's base directory, not the current directory.
            Dim logDir As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Log")
            ' Does nothing if the folder already exists.
            Directory.CreateDirectory(logDir)
            ' One file per day, named from the date at the time of writing.
            Dim logFile As String = Path.Combine(logDir, "Error_" & Now.ToString("yyyyMMdd") & ".log")
            ' Appends, creating the file if needed; ToString includes the exception type, message,
            ' stack trace and inner exceptions.
            File.AppendAllText(logFile, Now.ToString("yyyy/MM/dd HH:mm:ss") & " " & argException.ToString & Environment.NewLine, Encoding.UTF8)

            If argShowMessage Then
                ' Only the message is shown to the user; the full detail goes to the log.
                MessageBox.Show(argException.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Sub

    End Class

End Namespace
