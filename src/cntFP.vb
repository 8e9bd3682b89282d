''' <summary>
''' 進捗表示 (帳票を汚さないよう標準エラーへ出力する)
''' </summary>
Public Class cntFP
    'プログレスバー (0:最大値 1:現在値)
    Public mcntFPintPbar(1) As Integer

    '進捗表示
    Public Sub cntsubFP_Disp(ByVal intStep As Integer)
        Console.Error.WriteLine("STEP" & intStep & " : " & mcntFPintPbar(1) & " / " & mcntFPintPbar(0))
    End Sub
End Class
