''' <summary>
''' 共通DBクラス (DB なし: 印刷SEQ は起動時に INI の PrintSEQ から設定する)
''' </summary>
Public Class clsCommDB
    Public mintPrintSEQ_999 As Integer      '印刷SEQ
End Class
