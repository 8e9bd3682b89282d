Imports Xunit

''' <summary>
''' RptMV0492_Out as the program joins it: globals from MV0492.ini, New, Run, then its Document.
''' The tests share the module's globals, so they stay in this one class and run one after another.
''' </summary>
Public Class RptMV0492_OutTests

    ''' <summary>
    ''' Each record has the same date, store and JAN code. Its error text ends with the slip number,
    ''' so a printed row shows which record it came from.
    ''' </summary>
    Private Shared Function Rec(ByVal intERR As Integer, Optional ByVal intKUBN As Integer = 1, Optional ByVal intDENP As Integer = 345) As udtIDOTZ
        Return New udtIDOTZ With {.mintSDATE = 20140823, .mintKUBN = intKUBN, .mintTENPO = 12, .mintFRKUBN = 3, .mintDENP = intDENP,
                                  .mintGYO = 2, .mlngJAN = 4901234567894, .mintERR = intERR, .mstrErr = "エラー" & intDENP}
    End Function

    Private Shared Function RunReport(ByVal intTotalPage As Integer, ByVal udtData() As udtIDOTZ) As RptMV0492_Out
        ' SubIni_Get resets gintIniTotalPage from the INI file, so the test value must be assigned
        ' after it or the file's value would win.
        SubIni_Get()
        gintIniTotalPage = intTotalPage
        gudtIDOTZ = udtData
        Dim rpt As New RptMV0492_Out
        rpt.Run()
        Return rpt
    End Function

    Private Shared Function Rows(ByVal rpt As RptMV0492_Out, Optional ByVal intPage As Integer = 0) As String()
        ' Single fails the test if any Detail section prints more or fewer than one line.
        Return (From s In rpt.Document.Pages(intPage).Sections Where s.Name = "Detail" Select s.Lines.Single).ToArray
    End Function

    '60 error rows over three pages of 25, an unprinted index 0 and every 7th record without error
    Private Shared Function ThreePages() As udtIDOTZ()
        ' The 71 records are indices 0 to 70. Here n Mod 7 = 6 holds for n = 6, 13, …, 69, which
        ' is ten records with error 0. That leaves 60 error records among indices 1 to 70.
        Return (From n In Enumerable.Range(0, 71) Select Rec(If(n Mod 7 = 6, 0, 9), intDENP:=n)).ToArray
    End Function

    <Fact>
    Public Sub ErrorListHasHeaderAndARowPerErrorRecord()
        ' Index 0 is not printed and index 2 has no error, so only indices 1 and 3 appear. Their
        ' first column is the record index, not a running count, and error 5 prints as 処理エラー.
        Dim rpt = RunReport(0, {Rec(9, intDENP:=0), Rec(9, intDENP:=1), Rec(0, intDENP:=2), Rec(5, intDENP:=3)})

        Dim strHead = rpt.Document.Pages.Single.Sections(0).Lines
        Assert.Equal("移動データエラーリスト 1 / 1 頁", strHead(0))
        Assert.Matches("^印字日時 : \d{4}年\d\d月\d\d日 \d\d:\d\d:\d\d PGMID : MV0492 VER : 1\.0\.0\.0 SEQ : 1$", strHead(1))
        Assert.Equal("行 処理日付 区分 店舗 振替区分 伝票番号 伝票行 JANコード エラー種別 エラー内容", strHead(2))
        Assert.Equal({"1 2014/08/23 移動出 12 3 1 2 4901234567894 未処理エラー エラー1",
                      "3 2014/08/23 移動出 12 3 3 2 4901234567894 処理エラー エラー3"}, Rows(rpt))
    End Sub

    <Fact>
    Public Sub KubnCodesPrintTheirNamesAndAnUnknownCodeKeepsThePrevious()
        ' Nine codes give eight rows because index 0 is skipped. Code 99 has no name and prints
        ' 経費振替 again, carried over from code 51.
        Dim intKUBN = {0, 1, 2, 3, 4, 11, 12, 51, 99}
        Dim rpt = RunReport(0, (From k In intKUBN Select Rec(9, k)).ToArray)

        Assert.Equal({"移動出", "移動入", "部門振替出", "部門振替入", "在庫－", "在庫＋", "経費振替", "経費振替"},
                     From r In Rows(rpt) Select r.Split(" "c)(2))
    End Sub

    <Fact>
    Public Sub PagesRepeatTheHeaderNumberThemAndRestartTheShading()
        ' A TotalPage of 1 prints only the page number, and 0 prints the number with the total, as
        ' "n / 3".
        For Each intTotalPage In {0, 1}
            Dim rpt = RunReport(intTotalPage, ThreePages())

            For n = 0 To 2
                Dim strHead = rpt.Document.Pages(n).Sections(0).Lines
                Assert.Equal(If(intTotalPage = 1, $"移動データエラーリスト {n + 1} 頁", $"移動データエラーリスト {n + 1} / 3 頁"), strHead(0))
                Assert.StartsWith("行 処理日付", strHead(2))
            Next
            ' The 60 rows fill 25 per page, leaving 10 for the third page.
            Assert.Equal({25, 25, 10}, From n In Enumerable.Range(0, 3) Select Rows(rpt, n).Length)

            'shaded by the count of printed rows, which PageHeader_Format resets on each page
            Dim colors = From p In rpt.Document.Pages
                         Select (From s In p.Sections Where s.Name = "Detail" Select s.BackColor).ToArray
            For Each c In colors
                For r = 1 To c.Length - 1
                    Assert.NotEqual(c(r - 1), c(r))
                Next
            Next
            Assert.Equal(Color.WhiteSmoke, colors(0)(0))
            Assert.Equal(Color.White, colors(1)(0))
            Assert.Equal(Color.White, colors(2)(0))
        Next
    End Sub

    <Fact>
    Public Sub EachPrintedRowHasABookmarkOnItsPage()
        Dim rpt = RunReport(0, ThreePages())

        ' The slip number comes from the sixth field of each printed row. The expected bookmarks
        ' are one per row, in page order.
        Dim strExpected = From n In Enumerable.Range(0, 3), r In Rows(rpt, n)
                          Select $"{n + 1}:処理日付 : 2014/08/23\店舗 : 12\伝票 : {r.Split(" "c)(5)}"
        Assert.Equal(60, strExpected.Count)
        Assert.Equal(strExpected, From b In rpt.Document.Bookmarks Select $"{b.PageNumber}:{String.Join("\", b.Levels)}")
    End Sub

    <Fact>
    Public Sub ProgressReachesTheRecordCount()
        RunReport(0, ThreePages())

        ' Both the maximum and the current value equal the array length of 71, index 0 included,
        ' not the 60 printed rows.
        Assert.Equal({71, 71}, gcntFP.mcntFPintPbar)
    End Sub

    <Fact>
    Public Sub MainPrintsTheErrorListOfADataFile()
        Dim strFile = IO.Path.GetTempFileName
        ' The first record has error 0 and is not printed. The second has a comma in its error
        ' text, which the nine-field split keeps whole.
        IO.File.WriteAllLines(strFile, {"20141201,2,15,0,1001,1,4901234567894,0,", "20141202,12,20,0,1002,3,4902345678901,9,数量不正, 再確認"})
        Dim objOut As New IO.StringWriter
        Dim objStdOut = Console.Out
        ' Standard output is captured here. Finally restores it and deletes the temporary file
        ' even if an assertion fails.
        Console.SetOut(objOut)
        Try
            Assert.Equal(1, Main({}))
            Assert.Equal(0, Main({strFile}))
        Finally
            Console.SetOut(objStdOut)
            IO.File.Delete(strFile)
        End Try

        Dim strOut = objOut.ToString.Split(Environment.NewLine)
        Assert.Equal("移動データエラーリスト 1 / 1 頁", strOut(0))
        Assert.Equal("2 2014/12/02 在庫＋ 20 0 1002 3 4902345678901 未処理エラー 数量不正, 再確認", strOut(3))
        Assert.Equal("1" & vbTab & "処理日付 : 2014/12/02" & vbTab & "店舗 : 20" & vbTab & "伝票 : 1002", strOut(4))
    End Sub

End Class
