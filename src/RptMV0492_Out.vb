' Prints an error list from the global array gudtIDOTZ through an ActiveReports report.
' DataInitialize registers every field, fills the header labels and header fields from globals,
' and sets the progress bar maximum. FetchData then supplies one element per call and shows the
' detail band only for elements with a nonzero mintERR. Detail_Format bookmarks each band and
' shades it from the counter i, which FetchData raises for each shown row and PageHeader_Format
' resets to 1.
Imports DataDynamics.ActiveReports 
Imports DataDynamics.ActiveReports.Document

Public Class RptMV0492_Out

    Inherits ActiveReport
    Private mintI As Integer = 0
    Private i As Integer = 1
    Private mintGyo As Integer
    ''' <summary>
    ''' Taken when the report object is constructed, so gudtIDOTZ must be filled before then, and a
    ''' later resize is not seen by FetchData.
    ''' </summary>
    Private mintDataMax As Integer = gudtIDOTZ.Length

    Private Sub RptMV0492_Out_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DataInitialize
        '初期設定

        If gintIniTotalPage = 1 Then
            ' A total-page setting of 1 makes txtTotalPage accumulate over the whole report and
            ' hides the per-page number fields.
            Me.Label6.Left = 9.66
            Me.txtTotalPage.SummaryRunning = SummaryRunning.All
            Me.txtPage.Visible = False
            Me.Label5.Visible = False
        End If

        '↓↓2014/08/23 ADD BEGIN
        '次回GET処理後のことも考慮して、フィールドは初期設定する。
        Me.Fields.Add("PGMID")
        Me.Fields.Add("VER")
        Me.Fields.Add("SEQ")
        Me.Fields.Add("HDATE")
        Me.Fields.Add("TITLE")
        Me.Fields.Add("LINE")
        Me.Fields.Add("SDATE")
        Me.Fields.Add("KUBN")
        Me.Fields.Add("TENPO")
        Me.Fields.Add("FRKUBN")
        Me.Fields.Add("DENP")
        Me.Fields.Add("GYO")
        Me.Fields.Add("JAN")
        Me.Fields.Add("ERRTYPE")
        Me.Fields.Add("ERR")
        '↑↑2014/08/23 ADD END

        '↓↓2014/07/29 UPDATE BEGIN
        i = 0
        '↑↑2014/07/29 UPDATE END

        mintGyo = 0

        'ヘッダーセット
        Call SubHead_set()

        'フィールド
        Me.Fields("TITLE").Value = gHeaderTitle & "エラーリスト"

        Me.Fields("PGMID").Value = gstrPGMID
        Me.Fields("VER").Value = gstrVER
        ' The format gives at least one digit, so a sequence of 0 prints as "0".
        Me.Fields("SEQ").Value = Format(gobjCommDB.mintPrintSEQ_999, "#######0")
        Me.Fields("HDATE").Value = Format(Now, "印字日時 : yyyy年MM月dd日 HH:mm:ss")

        ' FetchData sets element 1 of the progress bar to the next index, so it reaches this
        ' maximum when the last element has been fetched.
        gcntFP.mcntFPintPbar(0) = mintDataMax

    End Sub

    Private Sub RptMV0492_Out_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles Me.FetchData

        ' The report ends when every index has been fetched. An empty array ends it on the first
        ' call.
        If mintI > mintDataMax - 1 Then
            eArgs.EOF = True
            Exit Sub
        End If

        ' Element 0 is always hidden, and so is any element whose mintERR is 0. Both still advance
        ' mintI below.
        If mintI = 0 Or gudtIDOTZ(mintI).mintERR = 0 Then
            Me.Detail.Visible = False
        Else

            i = i + 1

            Me.Detail.Visible = True

            ' LINE shows the array index, not a running count of printed rows.
            Me.Fields("LINE").Value = Format(mintI, "#0")
            ' The digit placeholders split an eight-digit value, so 20140823 prints as
            ' "2014/08/23".
            Me.Fields("SDATE").Value = Format(gudtIDOTZ(mintI).mintSDATE, "0000/00/00")
            Me.Fields("TENPO").Value = Format(gudtIDOTZ(mintI).mintTENPO, "#0")

            Select Case gudtIDOTZ(mintI).mintKUBN
                Case 1
                    Me.Fields("KUBN").Value = "移動出"
                Case 2
                    Me.Fields("KUBN").Value = "移動入"
                Case 3
                    Me.Fields("KUBN").Value = "部門振替出"
                Case 4
                    Me.Fields("KUBN").Value = "部門振替入"
                Case 11
                    Me.Fields("KUBN").Value = "在庫－"
                Case 12
                    Me.Fields("KUBN").Value = "在庫＋"
                Case 51
                    Me.Fields("KUBN").Value = "経費振替"
            End Select

            Me.Fields("DENP").Value = Format(gudtIDOTZ(mintI).mintDENP, "#0")
            Me.Fields("GYO").Value = Format(gudtIDOTZ(mintI).mintGYO, "#0")
            Me.Fields("JAN").Value = Format(gudtIDOTZ(mintI).mlngJAN, "#0")

            ' mintERR 9 is the only value with its own type text. Every other nonzero value gets
            ' the second text.
            If gudtIDOTZ(mintI).mintERR = 9 Then
                Me.Fields("ERRTYPE").Value = "未処理エラー"
            Else
                Me.Fields("ERRTYPE").Value = "処理エラー"
            End If

            Me.Fields("ERR").Value = gudtIDOTZ(mintI).mstrErr
            Me.Fields("FRKUBN").Value = gudtIDOTZ(mintI).mintFRKUBN

        End If

        ' The index advances for hidden elements too, so each element is fetched exactly once.
        mintI = mintI + 1

        gcntFP.mcntFPintPbar(1) = mintI

        '↓↓2015/01/22 INSERT BEGIN
        Call gcntFP.cntsubFP_Disp(6)
        '↑↑2015/01/22 INSERT END

        eArgs.EOF = False

    End Sub

    '↓↓2014/07/31 ADD BEGIN
    Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format
        ' The backslashes split the bookmark into nested date, store and slip levels.
        Me.Detail.AddBookmark("処理日付 : " & Me.lblSDATE.Text & "\店舗 : " & Me.lblTENPO.Text & "\伝票 : " & Me.lblDENP.Text)

        '行色
        If i Mod 2 = 0 Then
            ' Each page header sets i to 1, so the first shown row on a page gets i = 2 and
            ' WhiteSmoke, and the next gets 3 and White.
            Me.Detail.BackColor = Color.WhiteSmoke
        Else
            Me.Detail.BackColor = Color.White
        End If

    End Sub
    '↑↑2014/07/31 ADD END

    'ヘッダーセット
    Private Sub SubHead_set()

        'ヘッダーセット
        Dim i As Integer = 0

        'ヘッダー設定
        Me.lblH01.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm1
        ' The local i shadows the field, so only header element 0 is ever read.
        Me.lblH02.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm2
        Me.lblH03.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm3
        Me.lblh04.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm4
        Me.lblh05.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm5
        Me.lblH06.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm6
        Me.lblH07.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm7
        Me.lblH08.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm8
        Me.lblH09.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm9
        Me.lblH10.Text = gudt帳票ヘッダー項目Data(i).mstrHeaderNm10

    End Sub

    Private Sub PageHeader_Format(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PageHeader.Format
        i = 1
    End Sub

End Class
