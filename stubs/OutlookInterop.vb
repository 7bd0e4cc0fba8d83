' Stand-in for the Outlook primary interop assembly (Microsoft.Office.Interop.Outlook) and the mail client
' behind it. There is no COM here: ApplicationClass is a plain class, and a mail item's Save writes the mail as a
' file into the same mail folder as the MAPI stand-in (AxMSMAPI.vb). Under Mono Marshal.ReleaseComObject refuses
' a non-COM object, so the caller's availability check (Sub420107M01P02V01_2.CheckOutlook) answers False and the
' mails go the MAPI way.

Namespace Microsoft.Office.Interop.Outlook

    ''' <summary>アイテムの種類</summary>
    Public Enum OlItemType
        olMailItem = 0
    End Enum

    ''' <summary>メールアイテム</summary>
    Public Interface MailItem
        Property [To] As String
        Property CC As String
        Property BCC As String
        Property Subject As String
        Property Body As String
        Sub Save()
    End Interface

    ''' <summary>名前空間（MAPI）</summary>
    Public Interface [NameSpace]
        Sub Logon(Optional ByVal Profile As Object = Nothing, Optional ByVal Password As Object = Nothing, _
                  Optional ByVal ShowDialog As Object = Nothing, Optional ByVal NewSession As Object = Nothing)
        Sub Logoff()
    End Interface

    ''' <summary>メールクライアントのアプリケーション</summary>
    Public Class ApplicationClass

        ''' <summary>名前空間を返す（ログオン・ログオフは何もしない）</summary>
        Public Function GetNamespace(ByVal Type As String) As [NameSpace]
            Return New MailNameSpace
        End Function

        ''' <summary>新しいメールアイテムを作る</summary>
        Public Function CreateItem(ByVal ItemType As OlItemType) As Object
            Return New Mail
        End Function

        Private Class MailNameSpace
            Implements [NameSpace]
            Public Sub Logon(Optional ByVal Profile As Object = Nothing, Optional ByVal Password As Object = Nothing, _
                             Optional ByVal ShowDialog As Object = Nothing, Optional ByVal NewSession As Object = Nothing) Implements [NameSpace].Logon
            End Sub
            Public Sub Logoff() Implements [NameSpace].Logoff
            End Sub
        End Class

        Private Class Mail
            Implements MailItem
            Public Property [To] As String Implements MailItem.To
            Public Property CC As String Implements MailItem.CC
            Public Property BCC As String Implements MailItem.BCC
            Public Property Subject As String Implements MailItem.Subject
            Public Property Body As String Implements MailItem.Body

            ''' <summary>下書きとして保存：メールフォルダへ書き出す</summary>
            Public Sub Save() Implements MailItem.Save
                AxMSMAPI.MailBox.Write([To], CC, BCC, Subject, Body)
            End Sub
        End Class

    End Class

End Namespace
