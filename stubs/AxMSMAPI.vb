' Stand-in for the MAPI ActiveX control wrappers (AxMSMAPI: AxMAPISession, AxMAPIMessages) and the desktop
' mail client behind them. There is no ActiveX here: plain controls that keep the values set on them; Send
' writes the composed mail as a file into the mail folder named by MailFolder in Configuration\Settings.XML
' (a relative folder is taken from the application folder), instead of showing the client's compose window.

Imports System.IO
Imports System.Text
Imports System.Xml

Namespace AxMSMAPI

    ''' <summary>MAPI セッション</summary>
    Public Class AxMAPISession
        Inherits System.Windows.Forms.Control

        Public Property DownLoadMail As Boolean
        Public Property SessionID As Integer

        ''' <summary>サインオン（セッション ID を振る）</summary>
        Public Sub SignOn()
            SessionID = MailBox.NextNumber()
        End Sub

        ''' <summary>サインオフ</summary>
        Public Sub SignOff()
            SessionID = 0
        End Sub
    End Class

    ''' <summary>MAPI メッセージ</summary>
    Public Class AxMAPIMessages
        Inherits System.Windows.Forms.Control

        ''' <summary>宛先（RecipIndex ごとの種別 1：To、2：CC、3：BCC と表示名）</summary>
        Private ReadOnly m_Recips As New SortedDictionary(Of Integer, KeyValuePair(Of Short, String))

        Public Property SessionID As Integer
        Public Property RecipIndex As Integer
        Public Property MsgSubject As String
        Public Property MsgNoteText As String

        ''' <summary>現在の宛先（RecipIndex）の種別</summary>
        Public Property RecipType As Short
            Get
                Return Recip().Key
            End Get
            Set(ByVal value As Short)
                m_Recips(RecipIndex) = New KeyValuePair(Of Short, String)(value, Recip().Value)
            End Set
        End Property

        ''' <summary>現在の宛先（RecipIndex）の表示名</summary>
        Public Property RecipDisplayName As String
            Get
                Return Recip().Value
            End Get
            Set(ByVal value As String)
                m_Recips(RecipIndex) = New KeyValuePair(Of Short, String)(Recip().Key, value)
            End Set
        End Property

        ''' <summary>新しいメッセージを作る</summary>
        Public Sub Compose()
            m_Recips.Clear()
            RecipIndex = 0
            MsgSubject = String.Empty
            MsgNoteText = String.Empty
        End Sub

        ''' <summary>送信：メールをメールフォルダへ書き出す（vDialog の送信画面は出さない）</summary>
        Public Sub Send(ByVal vDialog As Object)
            MailBox.Write(Recips(1), Recips(2), Recips(3), MsgSubject, MsgNoteText)
        End Sub

        Private Function Recip() As KeyValuePair(Of Short, String)
            Dim value As KeyValuePair(Of Short, String) = Nothing
            m_Recips.TryGetValue(RecipIndex, value)
            Return value
        End Function

        Private Function Recips(ByVal argType As Short) As String
            Return String.Join(";", m_Recips.Values.Where(Function(r) r.Key = argType).Select(Function(r) r.Value))
        End Function
    End Class

    ''' <summary>
    ''' メールフォルダ（保存・送信したメールを 1 通 1 ファイルで置く）
    ''' </summary>
    Friend Module MailBox

        Private m_Number As Integer

        ''' <summary>この実行での通し番号</summary>
        Friend Function NextNumber() As Integer
            m_Number += 1
            Return m_Number
        End Function

        ''' <summary>
        ''' メールを「日時_通し番号.eml」として書き出す（To/CC/BCC/Subject の行、空行、本文）。
        ''' </summary>
        Friend Sub Write(ByVal argTo As String, ByVal argCc As String, ByVal argBcc As String, ByVal argSubject As String, ByVal argBody As String)
            Dim settings As New XmlDocument
            settings.Load(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Configuration", "Settings.XML"))
            Dim folder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, settings.SelectSingleNode("/SystemInfo/MailFolder").InnerText)
            Directory.CreateDirectory(folder)
            Dim text As String = "To: " & argTo & vbCrLf & "CC: " & argCc & vbCrLf & "BCC: " & argBcc & vbCrLf &
                                 "Subject: " & argSubject & vbCrLf & vbCrLf & argBody
            File.WriteAllText(Path.Combine(folder, DateTime.Now.ToString("yyyyMMddHHmmssfff") & "_" & NextNumber().ToString("0000") & ".eml"),
                              text, New UTF8Encoding(False))
        End Sub

    End Module

End Namespace
