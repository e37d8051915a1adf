' Each test reads the sample data file, changes what it checks, and prints through the same
' path as the start: the print-range form, the progress dialog, the report and its document.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Every test loads and prints through the shared module globals and the single print-range form,
''' which is why parallel runs are turned off for the assembly.
''' </summary>
Public Class RptMT0710A_OutTests

    ''' <summary>
    ''' The sample data file is expected next to the test assembly.
    ''' </summary>
    Private Shared ReadOnly mstrSample As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MT0710A.xml")

    ''' <summary>
    ''' Loading resets every global from the file, so each test starts from the same state; subSet
    ''' runs between load and print so the file does not overwrite its changes.
    ''' </summary>
    Private Shared Function fnc印刷(Optional ByVal subSet As Action = Nothing) As String
        subデータ読込(mstrSample)
        If subSet IsNot Nothing Then subSet()
        Return fnc帳票印刷().GetText()
    End Function

    ' The first printed line that holds strKey.
    Private Shared Function fnc行(ByVal strText As String, ByVal strKey As String) As String
        ' First throws when no line holds the key, so the test fails with that error instead of an
        ' assertion.
        Return strText.Split(CChar(vbLf)).First(Function(strLine) strLine.Contains(strKey))
    End Function

    <Fact>
    Public Sub Main_WritesAPagePerShopWithHeaderRowsAndTotals()
        Dim strOut = IO.Path.GetTempFileName()
        Assert.Equal(0, MdlMT0710A.Main({mstrSample, strOut}))
        ' RemoveEmptyEntries drops the empty text before the first marker, so each element is one
        ' page, and the last one also carries the bookmark list.
        Dim strPages = IO.File.ReadAllText(strOut).Split({"---- page "}, StringSplitOptions.RemoveEmptyEntries)

        Assert.Equal(2, strPages.Length)
        Assert.Matches("プログラム\s+MT0710A\s+版\s+1\.0\.0\s+連番\s+12\s+月次在庫差異表\s+1\s+頁　通し 1\s+頁", strPages(0))
        Assert.Matches("印字日時 : \d{4}年\d\d月\d\d日 \d\d:\d\d:\d\d", strPages(0))
        Assert.Matches("店舗\s+101\s+渋谷店", strPages(0))
        ' The expected figures agree: 6 + 10 + 0 - 6 = 10 book stock, 8 - 10 = -2 difference, and
        ' -2 × 1,500 = -3,000 for its amount.
        Assert.Matches("4901234500017 ストレートジュース\s+10\s+1001\s+買取\s+2,400\s+1,500\s+6\s+10\s+0\s+6\s+10\s+8\s+-2\s+-3,000", strPages(0))
        Assert.Matches("店舗計\s+59\s+84\s+-1\s+89\s+53\s+52\s+-1\s+-2,830", strPages(0))
        ' The second page is page 1 within its shop but 2 overall, so the shop counter restarts
        ' while the overall count keeps running.
        Assert.Matches("1\s+頁　通し 2\s+頁", strPages(1))
        Assert.Matches("店舗\s+102\s+新宿店", strPages(1))
    End Sub

    <Fact>
    Public Sub Main_WithoutArgumentsOrDataFile_Fails()
        ' The empty array fails the argument count, and the second call fails on the missing data
        ' file.
        Assert.Equal(1, MdlMT0710A.Main({}))
        Assert.Equal(1, MdlMT0710A.Main({"nothing.xml", IO.Path.GetTempFileName()}))
    End Sub

    <Fact>
    Public Sub SubGroup_ClosesWithItsTotals_AndShadingRestarts()
        Dim strLines = fnc印刷().Split(CChar(vbLf)).ToList()
        Dim intFooter = strLines.FindIndex(Function(strLine) strLine.Contains("棚番号計"))

        ' Anchored at both ends, so the footer line holds exactly the group number, its caption
        ' and the totals.
        Assert.Matches("^\s+1\s+棚番号計\s+36\s+46\s+-2\s+51\s+29\s+28\s+-1\s+-2,910$", strLines(intFooter))
        ' Shaded rows start with "* " and the others with two spaces; the first row after the
        ' footer is unshaded, which shows the alternation restarts in each group.
        Assert.StartsWith("* 4901234500024", strLines(intFooter - 2))
        Assert.StartsWith("  4901234500048", strLines(intFooter + 1))
        Assert.StartsWith("* 4901234500055", strLines(intFooter + 2))
    End Sub

    <Fact>
    Public Sub Bookmarks_OnePerRow_WithShopShelfAndProduct()
        Dim strMarks = fnc印刷().Split({"---- bookmarks ----" & vbLf}, StringSplitOptions.None)(1).Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)

        ' Twelve bookmarks, one per data row, the same row count the progress test expects.
        Assert.Equal(12, strMarks.Length)
        Assert.Equal("(店舗:101)渋谷店\(棚番号:1)\(商品:4901234500017)ストレートジュース", strMarks(0))
        Assert.Equal("(店舗:102)新宿店\(棚番号:3)\(商品:4901234500062)クッキー", strMarks(11))
    End Sub

    <Fact>
    Public Sub Bookmarks_NameTheDepartmentOrMaker()
        ' Radio type 2 puts the department in the middle level of the bookmark and type 3 puts the
        ' maker there, in place of the shelf.
        Assert.Contains("(店舗:101)渋谷店\(部門:20)菓子\(商品:4901234500048)", fnc印刷(Sub() gintRbn1_Type = 2))
        Assert.Contains("(店舗:102)新宿店\(メーカー:2003)焼菓子工房\(商品:4901234500062)クッキー", fnc印刷(Sub() gintRbn1_Type = 3))
    End Sub

    <Fact>
    Public Sub EosColumn_ShowsTheCodeOrBlank()
        Dim strText = fnc印刷(Sub() gintEOSCD = 1)

        ' With EOS printing on, a product that has an EOS code shows it after the product code,
        ' and one without shows nothing there.
        Assert.Matches("^  4901234500017 700017\s+ストレートジュース", fnc行(strText, "4901234500017"))
        Assert.Matches("^  4901234500031\s+炭酸水", fnc行(strText, "4901234500031"))
    End Sub

    <Fact>
    Public Sub ProductDetailColumns_FromTheMasters_BlankForAnUnknownProduct()
        ' With size names taken from the name master the size prints as Ｓ; with gintIniSizeNM = 1
        ' the product's own size 小 prints instead.
        Assert.Matches("JU-01\s+レッド\s+Ｓ\s+1\s", fnc行(fnc印刷(Sub() gintIniSenmon = 1), "4901234500017"))

        Dim strText = fnc印刷(Sub()
                                 gintIniSenmon = 1
                                 gintIniSizeNM = 1
                             End Sub)

        Assert.Matches("品番\s+カラー\s+サイズ\s+季節", strText)
        Assert.Matches("ストレートジュース\s+JU-01\s+レッド\s+小\s+1\s+10\s", fnc行(strText, "4901234500017"))
        ' A product code missing from the product master prints the department and maker right
        ' after its name, with the detail columns left blank.
        Assert.Matches("限定スナック\s+20\s+2001", fnc行(strText, "4901234599998"))
    End Sub

    <Fact>
    Public Sub CostColumns_HiddenWithoutCostDisplay()
        Dim strText = fnc印刷(Sub() gintIni下代表示 = 0)

        Assert.DoesNotContain("下代", strText)
        Assert.DoesNotContain("差異額", strText)
        ' The trailing $ checks that the row now ends at the difference, with both cost columns
        ' gone.
        Assert.Matches("買取\s+2,400\s+6\s+10\s+0\s+6\s+10\s+8\s+-2$", fnc行(strText, "4901234500017"))
        Assert.Matches("棚番号計\s+36\s+46\s+-2\s+51\s+29\s+28\s+-1$", fnc行(strText, "棚番号計"))
    End Sub

    <Fact>
    Public Sub EveryShopPrinted_PagesRunOverTheWholeReport()
        Dim strText = fnc印刷(Sub() gintIniTotalPage = 1)

        ' With every shop selected the per-shop page count disappears and one count runs through
        ' to page 2.
        Assert.DoesNotContain("通し", strText)
        Assert.Matches("月次在庫差異表\s+2\s+頁", strText)
    End Sub

    <Fact>
    Public Sub ConditionBlock_InScreenOrder_WithRangeFromOnlyAndFreeChoice()
        Dim strText = fnc印刷()

        ' Conditions print in screen order, two to a line, and the shop range shows its From and
        ' To inputs.
        Assert.Matches("^  年月\s+2026/11\s+店舗\s+101\s+～ 102$", fnc行(strText, "年月"))
        Assert.Matches("^  部門\s+自由選択\s+季節\s+自由選択$", fnc行(strText, "自由選択"))
    End Sub

    <Fact>
    Public Sub ConditionBlock_FixedShop_PrintsTheShopAlone()
        Dim strText = fnc印刷(Sub()
                                 gintIni処理店舗 = 101
                                 ' With a fixed shop and the shop item switched off, only the shop
                                 ' code prints, with no range.
                                 gFrmプリント範囲.gudt項目Data(1).mintFlag = 0
                             End Sub)

        Assert.Matches("^  年月\s+2026/11\s+店舗\s+101$", fnc行(strText, "年月"))
    End Sub

    <Fact>
    Public Sub ConditionBlock_PrintsTenConditionsAtMost()
        Dim strText = fnc印刷(Sub()
                                 ' Switching on eight more conditions passes the limit of ten, so
                                 ' the later customer and staff items drop out; an enabled item
                                 ' with no input prints only ～.
                                 For Each intNo In {3, 4, 5, 7, 8, 9, 10, 11}
                                     gFrmプリント範囲.gudt項目Data(intNo).mintFlag = 1
                                 Next
                             End Sub)

        Assert.Matches("^  日付\s+大分類\s+～$", fnc行(strText, "日付"))
        Assert.Matches("^  メーカー\s+～\s+商品\s+～$", fnc行(strText, "メーカー"))
        Assert.DoesNotContain("得意先", strText)
        Assert.DoesNotContain("担当者", strText)
    End Sub

    <Fact>
    Public Sub RadioGroupLines_ForGroupsInUse()
        Dim strText = fnc印刷(Sub() gintRbn2_Type = 2)

        ' Only the groups in use get a line; the unused ordering group is absent.
        Assert.Matches("^  在庫区分  差異のみ\s+集計単位  棚番号$", fnc行(strText, "在庫区分"))
        Assert.DoesNotContain("並び順", strText)
    End Sub

    <Fact>
    Public Sub Captions_FromTheHeaderData_AndSubGroupCaptionFromTheFlag()
        ' gintRbnFlag = 2 makes the subgroup footer caption read 部門計.
        Dim strText = fnc印刷(Sub() gintRbnFlag = 2)

        Assert.Matches("商品コード\s+商品名\s+部門\s+メーカー\s+品種\s+上代\s+下代\s+前月\s+仕入\s+振替\s+売上\s+帳簿\s+棚卸\s+差異\s+差異額", strText)
        Assert.Matches("1\s+部門計", strText)
    End Sub

    <Fact>
    Public Sub ProgressBar_ReachesTheRowCount()
        fnc印刷()
        ' After printing, the bar's maximum and value both equal the row count, twelve for the
        ' sample.
        Assert.Equal(12, gcntFP.prgBar.Maximum)
        Assert.Equal(12, gcntFP.prgBar.Value)
    End Sub

End Class
