''' <summary>
''' Opens the tweet page for Form1.TweetValue, the selection already URL-encoded by TweetSelected.
''' </summary>
Public Class Tweet
    Private Sub Tweet_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        WebBrowser1.Navigate("https://twitter.com/intent/tweet?text=" & Form1.TweetValue)
    End Sub
End Class
