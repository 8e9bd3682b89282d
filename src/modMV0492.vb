''' <summary>
''' MV0492 移動データエラーリスト: 共通変数と起動処理
''' </summary>
Public Module modMV0492

    '移動データ 1 件
    Public Structure udtIDOTZ
        Public mintSDATE As Integer     '処理日付 (yyyymmdd)
        Public mintKUBN As Integer      '区分
        Public mintTENPO As Integer     '店舗
        Public mintFRKUBN As Integer    '振替区分
        Public mintDENP As Integer      '伝票番号
        Public mintGYO As Integer       '伝票行
        Public mlngJAN As Long          'JANコード
        Public mintERR As Integer       '0:エラーなし 9:未処理エラー 他:処理エラー
        Public mstrErr As String        'エラー内容
    End Structure

    '帳票ヘッダー項目 (列見出し)
    Public Structure udt帳票ヘッダー項目
        Public mstrHeaderNm1 As String
        Public mstrHeaderNm2 As String
        Public mstrHeaderNm3 As String
        Public mstrHeaderNm4 As String
        Public mstrHeaderNm5 As String
        Public mstrHeaderNm6 As String
        Public mstrHeaderNm7 As String
        Public mstrHeaderNm8 As String
        Public mstrHeaderNm9 As String
        Public mstrHeaderNm10 As String
    End Structure

    Public gudtIDOTZ() As udtIDOTZ                      '移動データ (1 件目は添字 1)
    Public gudt帳票ヘッダー項目Data() As udt帳票ヘッダー項目
    Public gintIniTotalPage As Integer                  '1:頁のみ 他:頁 / 総頁
    Public gHeaderTitle As String
    Public gstrPGMID As String = "MV0492"
    Public gstrVER As String = GetType(modMV0492).Assembly.GetName.Version.ToString
    Public gobjCommDB As New clsCommDB
    Public gcntFP As New cntFP

    'INI読込 (プログラムのフォルダの MV0492.ini)
    Public Sub SubIni_Get()

        ' The INI text is split only at the first "=", so a value may itself contain "=". Lines
        ' without "=" are skipped, keys and values are trimmed, and a repeated key keeps its last
        ' value.
        Dim dicIni As New Dictionary(Of String, String)
        For Each strLine In IO.File.ReadAllLines(IO.Path.Combine(AppContext.BaseDirectory, "MV0492.ini"))
            Dim strItem = strLine.Split("="c, 2)
            If strItem.Length = 2 Then dicIni(strItem(0).Trim) = strItem(1).Trim
        Next

        ' These assignments convert strings to Integer implicitly. A missing key throws
        ' KeyNotFoundException, and a non-numeric value throws InvalidCastException.
        gintIniTotalPage = dicIni("TotalPage")
        gHeaderTitle = dicIni("HeaderTitle")
        gobjCommDB.mintPrintSEQ_999 = dicIni("PrintSEQ")

        ' Only one set of column headings is kept, at index 0.
        ReDim gudt帳票ヘッダー項目Data(0)
        With gudt帳票ヘッダー項目Data(0)
            .mstrHeaderNm1 = dicIni("HeaderNm1")
            .mstrHeaderNm2 = dicIni("HeaderNm2")
            .mstrHeaderNm3 = dicIni("HeaderNm3")
            .mstrHeaderNm4 = dicIni("HeaderNm4")
            .mstrHeaderNm5 = dicIni("HeaderNm5")
            .mstrHeaderNm6 = dicIni("HeaderNm6")
            .mstrHeaderNm7 = dicIni("HeaderNm7")
            .mstrHeaderNm8 = dicIni("HeaderNm8")
            .mstrHeaderNm9 = dicIni("HeaderNm9")
            .mstrHeaderNm10 = dicIni("HeaderNm10")
        End With

    End Sub

    '起動: 移動データファイルのエラーリストを標準出力へ
    Public Function Main(ByVal args() As String) As Integer

        ' With no file argument the usage goes to standard error and Main returns 1 without
        ' reading the INI file.
        If args.Length = 0 Then
            Console.Error.WriteLine("usage: MV0492 移動データファイル")
            Return 1
        End If

        ' The INI values must be loaded before the report is built. A missing file or key throws
        ' here rather than returning an error code.
        Call SubIni_Get()

        '移動データ読込 (n 行目を gudtIDOTZ(n) へ)
        Dim strLines = IO.File.ReadAllLines(args(0))
        ' The array is sized to the line count, so it runs from 0 to Length. For example, three
        ' lines give indices 0 to 3, and index 0 keeps a default record.
        ReDim gudtIDOTZ(strLines.Length)
        For intI = 1 To strLines.Length
            ' The split stops at nine fields, so commas in the error text stay inside strItem(8).
            ' For example, "…,9,数量不正, 再確認" keeps "数量不正, 再確認" whole. A line with fewer fields
            ' throws IndexOutOfRangeException.
            Dim strItem = strLines(intI - 1).Split(","c, 9)
            With gudtIDOTZ(intI)
                .mintSDATE = strItem(0)
                .mintKUBN = strItem(1)
                .mintTENPO = strItem(2)
                .mintFRKUBN = strItem(3)
                .mintDENP = strItem(4)
                .mintGYO = strItem(5)
                ' The JAN code is 13 digits, which is beyond the Integer range, so it needs a
                ' Long.
                .mlngJAN = strItem(6)
                .mintERR = strItem(7)
                .mstrErr = strItem(8)
            End With
        Next

        '帳票作成
        Dim rpt As New RptMV0492_Out
        rpt.Run()

        '頁ごとに出力 (頁の区切りは改頁), 続けてしおり
        For Each objPage In rpt.Document.Pages
            ' Pages are compared by reference with the first one. A form feed is written before
            ' every later page, so it separates pages without ending the output with one.
            If objPage IsNot rpt.Document.Pages(0) Then Console.Write(vbFormFeed)
            For Each objSection In objPage.Sections
                For Each strLine In objSection.Lines
                    Console.WriteLine(strLine)
                Next
            Next
        Next
        ' The bookmarks follow the last page, one line each: the page number, then the levels
        ' joined by tabs. For example, "1", tab, "処理日付 : 2014/12/02", tab, "店舗 : 20", tab, "伝票 :
        ' 1002".
        For Each objMark In rpt.Document.Bookmarks
            Console.WriteLine(objMark.PageNumber & vbTab & String.Join(vbTab, objMark.Levels))
        Next

        Return 0

    End Function

End Module
