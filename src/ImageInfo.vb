''' <summary>
''' Holds one grid item: the image's package URI and its plain file name.
''' </summary>
Public Class ImageInfo
    Public Property 画像名 As String
    Public Property ファイル名 As String
End Class
