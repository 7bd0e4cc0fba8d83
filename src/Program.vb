Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

''' <summary>
''' 起動処理（メニューのサインイン代替）
''' </summary>
Public Module Program

    ''' <summary>
    ''' 起動します。引数なし：固定セッションで開く。引数あり：起動モード 会員ID PCID グループID ユーザID
    ''' </summary>
    ''' <param name="args">起動引数</param>
    <STAThread()>
    Public Sub Main(ByVal args As String())
        ' Application.ThreadException catches only exceptions thrown on the UI thread while the
        ' message loop runs, so a failure before Application.Run, such as a missing argument
        ' below, leaves Main unhandled instead.
        Application.EnableVisualStyles()
        AddHandler Application.ThreadException, AddressOf Application_ThreadException
        SystemContext.Initialize()
        Dim frm As DeliveryLabelForm
        ' With arguments, at least five are needed (mode, member ID, PC ID, group ID, user ID), or
        ' reading args(4) throws IndexOutOfRangeException.
        If args.Length = 0 Then
            frm = New DeliveryLabelForm()
        Else
            ' PadRight pads with spaces but never cuts, e.g. "123" becomes "123" plus five spaces,
            ' and a ten-character ID stays ten characters.
            SystemContext.ComMemberID = args(1).PadRight(8)
            SystemContext.ComPcID = args(2).PadRight(4)
            SystemContext.LoginGroupID = args(3).PadRight(30)
            SystemContext.LoginUserID = args(4).PadRight(30)
            Dim user As DataRow = T070UsrLinMst.FindByPrimaryKey()
            ' If no row is found, LoginUserNM keeps its earlier value.
            If user IsNot Nothing Then SystemContext.LoginUserNM = user("login_user_name").ToString()
            frm = New DeliveryLabelForm(args(0))
        End If
        ' Blocks until the form closes, so retResult is read only after that.
        Application.Run(frm)
        'メニューへ画面ジャンプ先を返す
        If Not String.IsNullOrEmpty(frm.retResult) Then
            ' Nothing is written when retResult is null or empty.
            Console.WriteLine(frm.retResult)
        End If
    End Sub

    ''' <summary>
    ''' 画面の処理で捕捉されなかった例外のメッセージを表示し、処理を続ける（ホストの既定の例外画面と同じく画面は閉じない）。
    ''' </summary>
    Private Sub Application_ThreadException(ByVal sender As Object, ByVal e As Threading.ThreadExceptionEventArgs)
        ' Shows only the message text, not the stack trace; returning from the handler keeps the
        ' message loop and the open form running.
        MessageBox.Show(e.Exception.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

End Module
