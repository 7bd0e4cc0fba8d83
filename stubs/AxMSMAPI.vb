' Stand-in for the MAPI ActiveX control wrappers (AxMSMAPI: AxMAPISession, AxMAPIMessages).
' There is no ActiveX here: plain controls that keep the values set on them. SignOn and Send do
' nothing yet; writing the composed mail into a mail folder comes with a later issue.

Namespace AxMSMAPI

    ''' <summary>MAPI セッション</summary>
    Public Class AxMAPISession
        Inherits System.Windows.Forms.Control

        Public Property DownLoadMail As Boolean
        Public Property SessionID As Integer

        ''' <summary>サインオン（まだ何もしない）</summary>
        Public Sub SignOn()
        End Sub

        ''' <summary>サインオフ</summary>
        Public Sub SignOff()
        End Sub
    End Class

    ''' <summary>MAPI メッセージ</summary>
    Public Class AxMAPIMessages
        Inherits System.Windows.Forms.Control

        Public Property SessionID As Integer
        Public Property RecipIndex As Integer
        Public Property RecipType As Short
        Public Property RecipDisplayName As String
        Public Property MsgSubject As String
        Public Property MsgNoteText As String

        ''' <summary>新しいメッセージを作る</summary>
        Public Sub Compose()
            RecipIndex = 0
            RecipType = 0
            RecipDisplayName = String.Empty
            MsgSubject = String.Empty
            MsgNoteText = String.Empty
        End Sub

        ''' <summary>送信（まだ何もしない）</summary>
        Public Sub Send(ByVal vDialog As Object)
        End Sub
    End Class

End Namespace
