' Stand-in for the Outlook primary interop assembly (Microsoft.Office.Interop.Outlook, COM).
' There is no COM here: creating ApplicationClass throws COMException("no mail client"), which is
' what the caller (Sub420107M01P02V01_2.CheckOulook) expects when no mail client exists, so it
' takes the MAPI path. Writing saved mails into a mail folder comes with a later issue.

Imports System.Runtime.InteropServices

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

        ''' <summary>メールクライアントがないため常に COMException</summary>
        Public Sub New()
            Throw New COMException("no mail client")
        End Sub

        Public Function GetNamespace(ByVal Type As String) As [NameSpace]
            Return Nothing
        End Function

        Public Function CreateItem(ByVal ItemType As OlItemType) As Object
            Return Nothing
        End Function

    End Class

End Namespace
