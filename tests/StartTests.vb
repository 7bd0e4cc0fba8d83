Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports Xunit

''' <summary>
''' 起動（Program.Main）：サインイン代替と、画面の処理で捕捉されなかった例外
''' </summary>
Public Class StartTests
    Inherits UiTest

    ''' <summary>
    ''' Program.Main blocks until its list form closes, so a 100 ms timer drives the test from
    ''' inside that loop. On the first tick with the form visible it sends Ctrl+C to the empty grid.
    ''' Later ticks wait until the base class has recorded a message box, or until 30 ticks (about 3
    ''' s) have passed. The form is then closed, which lets Main return. Reaching that close shows
    ''' the form stayed open after the error.
    ''' </summary>
    <Fact>
    Public Sub Start_SignsInTheUserAndAnErrorInAHandlerLeavesTheListOpen()
        Dim stepNo As Integer = 0
        Dim openAfterError As Boolean = False
        Dim thrown As String = Nothing
        Dim steps As New Timer With {.Interval = 100}
        AddHandler steps.Tick,
            Sub()
                Dim frm As DeliveryLabelForm = Application.OpenForms.OfType(Of DeliveryLabelForm)().SingleOrDefault()
                If frm Is Nothing OrElse Not frm.Visible Then Return
                stepNo += 1
                If stepNo = 1 Then
                    ' 出荷のない一覧（カレントセルなし）で Ctrl+C：画面の KeyDown の処理から出た例外を、メッセージループと同じく渡す
                    Try
                        SendKey(Ctl(Of FlexGridEx)(frm, "frgGrid"), Keys.Control Or Keys.C)
                    Catch ex As Reflection.TargetInvocationException
                        thrown = ex.InnerException.Message
                        Application.OnThreadException(ex.InnerException)
                    End Try
                ElseIf Messages.Count > 0 OrElse stepNo > 30 Then
                    steps.Stop()
                    openAfterError = True
                    frm.Close()
                End If
            End Sub
        ' The name is cleared first, so the assertion below can only pass if starting up set it
        ' again.
        SystemContext.LoginUserNM = String.Empty
        steps.Start()
        Program.Main({"0", "001", "001", "001", "145"})
        steps.Dispose()
        Assert.Equal("佐藤　太郎", SystemContext.LoginUserNM)
        Assert.NotNull(thrown)
        ' The message box recorded by the base class's watcher must show exactly the exception's
        ' text, and no other message box may have appeared.
        Assert.Equal({thrown}, Messages)
        Assert.True(openAfterError)
    End Sub

End Class
