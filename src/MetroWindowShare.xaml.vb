' Shows a window that offers one of six resource texts, lets the user copy it or send it to a
' sharing service in the default browser. On initialization the texts and per-service URL
' templates are loaded before a random text is shown. A share button's Tag selects a template,
' which is filled with escaped title, text, link and image values.
Imports System.Windows.Controls

Public Class ShareWindow
    Private ReadOnly SharedTitle As String = My.Resources.MetroWindowShareTitle
    Private ReadOnly SharedHttpUrl As String = My.Settings.BaiduUrl
    Private ReadOnly SharedImageUrl As String = String.Format(My.Settings.ServerUrl, "images/weibo_share.jpg")
    Private ReadOnly SharedTexts As New List(Of String)
    ''' <summary>
    ''' Index of the text now shown; -1 means none has been picked yet.
    ''' </summary>
    Private SharedStringIndex As Integer = -1
    Private SharedUrlFormats As New Dictionary(Of String, String)

    ''' <summary>
    ''' Texts must be loaded before RandomTextShares runs, because it indexes SharedTexts.
    ''' </summary>
    Private Sub MetroWindowShare_Initialized(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Initialized
        '初始化
        InitializeSharedTexts()

        InitializeUrlFormats()

        RandomTextShares()
    End Sub

    Private Sub InitializeSharedTexts()
        '随机文本
        For Index As Integer = 1 To 6
            ' Reads resources named MetroWindowShareText1 through MetroWindowShareText6, in that
            ' order.
            SharedTexts.Add(My.Resources.ResourceManager.GetString("MetroWindowShareText" & Index))
        Next

    End Sub

    ''' <summary>
    ''' Keys must match the Tag values of the share buttons. Placeholders are filled by
    ''' GenerateShareUrl.
    ''' </summary>
    Private Sub InitializeUrlFormats()
        '链接地址

        SharedUrlFormats.Add("sinaweibo", "http://service.weibo.com/share/share.php?title={0}&url={1}&ralateUid=YOUR_WEIBO_UID&pic={2}&searchPic=false")
        SharedUrlFormats.Add("qzone", "http://sns.qzone.qq.com/cgi-bin/qzshare/cgi_qzshare_onekey?title={0}&summary={1}&url={2}&site=&pics={3}")
        SharedUrlFormats.Add("tencentweibo", "http://share.v.t.qq.com/index.php?c=share&a=index&title={0}&url={1}&pic={2}")
        SharedUrlFormats.Add("renren", "http://widget.renren.com/dialog/share?title={0}&description={1}&srcUrl={2}&resourceUrl={2}&pic={3}")
        SharedUrlFormats.Add("douban", "http://www.douban.com/share/service?name={0}&text={1}&href={2}&image={3}")
        SharedUrlFormats.Add("tieba", "http://tieba.baidu.com/f/commit/share/openShareApi?title={0}&desc={1}&comment=&url={2}&pic={3}")
        SharedUrlFormats.Add("sohuweibo", "http://t.sohu.com/third/post.jsp?title={0}&url={1}&pic={2}")
        SharedUrlFormats.Add("qq", "http://connect.qq.com/widget/shareqq/index.html?title={0}&desc={1}&summary=&url={2}&site=&pics={3}")
        SharedUrlFormats.Add("diandian", "http://www.diandian.com/share?ti={0}&lo={1}&type=link")


        SharedUrlFormats.Add("facebook", "https://www.facebook.com/login.php?next=https://www.facebook.com/sharer/sharer.php?t={0}&u={1}&pic={2}&display=popup")
        SharedUrlFormats.Add("twitter", "https://twitter.com/intent/tweet?text={0}&pic={2}")
    End Sub

    ''' <summary>
    ''' Also restores the copy button's label after a copy.
    ''' </summary>
    Private Sub RandomTextShares() Handles RandomShareText.Click
        ButtonCopyToClipboard.Content = My.Resources.MetroWindowShareCopyContent

        Dim NewIndex As Integer = -1

        ' Draws again until the index differs from the current one, so a click always changes the
        ' text. The initial -1 lets the first draw pass.
        Do
            NewIndex = GetRandomThings.GetRandomIntegerBetween(0, SharedTexts.Count)
        Loop Until NewIndex <> SharedStringIndex

        SharedStringIndex = NewIndex

        TextboxShare.Text = SharedTexts(SharedStringIndex)
    End Sub

    Private Function GenerateShareUrl(ByVal UrlFormat As String) As String
        ' InStr returns a nonzero position when the template has any "3" character. Such templates
        ' get four values: title, text, link, image. Others get three: text, link, image. So a
        ' "{2}" in the twitter template receives the image URL.
        If InStr(UrlFormat, "3") Then
            Return String.Format(UrlFormat, Uri.EscapeDataString(SharedTitle), Uri.EscapeDataString(TextboxShare.Text), Uri.EscapeDataString(SharedHttpUrl), Uri.EscapeDataString(SharedImageUrl))
        Else
            Return String.Format(UrlFormat, Uri.EscapeDataString(TextboxShare.Text), Uri.EscapeDataString(SharedHttpUrl), Uri.EscapeDataString(SharedImageUrl))
        End If

    End Function

    Private Sub CopyToClipboard() Handles ButtonCopyToClipboard.Click
        ' If setting the clipboard throws, the error is ignored and the label keeps its previous
        ' text.
        Try
            System.Windows.Clipboard.SetText(TextboxShare.Text)
            ButtonCopyToClipboard.Content = My.Resources.MetroWindowShareCopied
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ShareTo_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles ShareToSinaWeibo.Click, ShareToTencentWeibo.Click, ShareToQZone.Click, ShareToQQ.Click, ShareToRenren.Click, ShareToDouban.Click, ShareToTieba.Click, ShareToFacebook.Click, ShareToTwitter.Click
        Dim SharedButton1 As Button = TryCast(sender, Button)

        Dim ShareTarget As String = CStr(SharedButton1.Tag)

        Dim ShareUrl As String

        ' Throws KeyNotFoundException if the button's Tag is not one of the keys added in
        ' InitializeUrlFormats.
        Dim ShareUrlFormat As String = SharedUrlFormats.Item(key:=ShareTarget)

        ShareUrl = GenerateShareUrl(UrlFormat:=ShareUrlFormat)

        ' Opens the generated URL with the system's default handler.
        Process.Start(ShareUrl)
    End Sub

    Private Sub ShakeWindow()
    End Sub

End Class
