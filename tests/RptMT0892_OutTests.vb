''' <summary>
''' RptMT0892_Out を例と同じ手順（共通変数の設定、帳票の作成、Run）で印刷し、その Document を読む。
''' 共通変数を共有するので、テストはこの 1 クラスにまとめて順に実行する。
''' </summary>
Public Class RptMT0892_OutTests

    ''' <summary>
    ''' Rows 1 and 2 share HDATE 20260110 and row 3 falls in the next month, so the day and month
    ''' groups each print twice.
    ''' </summary>
    Private Shared ReadOnly mstrRows() As String = {
        "HDATE,SIIRE,SIIRENM,SDATE,ZENZAN,SDKEI,HARAI,ZAN,NETHARAI,MEMO1,MEMO2",
        "20260110,100,山田商事,20251231,120000,35000,50000,105000,30000,振込,",
        "20260110,205,鈴木物産,20251231,80000,12000,80000,12000,20000,手形,月末",
        "20260210,310,佐藤工業,20260131,1500,2500,3500,4500,6000,,"}

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test reloads the rows and resets the
    ''' shared variables. This undoes what the previous test changed, including the new range form
    ''' and clsCommDB.
    ''' </summary>
    Public Sub New()
        sub明細読込(mstrRows)
        sub印刷条件設定()
    End Sub

    Private Function fnc実行() As RptMT0892_Out
        Dim rpt As New RptMT0892_Out
        rpt.Run()
        Return rpt
    End Function

    ''' <summary>セクションの表示中のコントロール名とその印字内容。</summary>
    Private Function fnc表示(ByVal rpt As RptMT0892_Out, ByVal strSection As String) As Dictionary(Of String, String)
        ' Only visible controls are included, so a missing key means the report hid that control.
        ' Two controls with the same name would make ToDictionary throw.
        Return rpt.Sections(strSection).Controls.Where(Function(c) c.Visible).ToDictionary(Function(c) c.Name, Function(c) c.Text)
    End Function

    <Fact>
    Public Sub 明細と日計月計()
        Dim doc = fnc実行().Document

        ' Month groups enclose day groups. Headers print outer first, and at the month change both
        ' footers print inner first.
        Assert.Equal({"PageHeader", "GH_HDATE_M", "GH_HDATE_D", "Detail", "Detail", "GF_HDATE_D", "GF_HDATE_M",
                      "GH_HDATE_M", "GH_HDATE_D", "Detail", "GF_HDATE_D", "GF_HDATE_M", "PageFooter"}, doc.Sections.Select(Function(s) s.Name))
        ' The -8,000 is ZAN 12,000 minus NETHARAI 20,000. The totals below follow the same rule:
        ' 117,000 - 50,000 = 67,000.
        Assert.Equal({"2026/01/10", "205", "80,000", "12,000", "80,000", "12,000", "-8,000", "20,000", "鈴木物産", "手形", "月末", "2025/12/31"}, doc.Sections(4).Texts)
        ' The day total adds rows 1 and 2: ZENZAN 120,000 + 80,000 = 200,000, and SDKEI 35,000 +
        ' 12,000 = 47,000.
        Assert.Equal({"2026/01/10", "200,000", "47,000", "130,000", "117,000", "67,000", "50,000", "日計"}, doc.Sections(5).Texts)
        Assert.Equal({"2026年01月", "200,000", "47,000", "130,000", "117,000", "67,000", "50,000", "月計"}, doc.Sections(6).Texts)
        Assert.Equal({"2026/02/10", "1,500", "2,500", "3,500", "4,500", "-1,500", "6,000", "日計"}, doc.Sections(10).Texts)
        Assert.Equal({"2026年02月", "1,500", "2,500", "3,500", "4,500", "-1,500", "6,000", "月計"}, doc.Sections(11).Texts)
        Assert.Equal({Color.Gainsboro, Color.Empty, Color.Gainsboro}, doc.Sections.Where(Function(s) s.Name = "Detail").Select(Function(s) s.BackColor))
        ' There is one bookmark per detail row, built from the payment date, the supplier code and
        ' the supplier name.
        Assert.Equal("(支払予定日： 2026/01/10)\(仕入先 ： 205)鈴木物産", doc.Bookmarks(1))
        Assert.Equal(3, doc.Bookmarks.Count)
        ' Maximum and position both end at 3, the number of rows.
        Assert.Equal({3, 3}, gcntFP.mcntFPintPbar)
    End Sub

    <Fact>
    Public Sub ページヘッダーの識別()
        ' Set before the run, because the header copies the sequence when it is printed.
        gobjCommDB.mintPrintSEQ_999 = 42
        Dim dicHead = fnc表示(fnc実行(), "PageHeader")
        Assert.Equal("支払予定表", dicHead("txtHead"))
        Assert.Equal("MT0892", dicHead("txtPGMID"))
        Assert.Equal("1.0.0", dicHead("txtVer"))
        Assert.Equal("42", dicHead("txtSEQ"))
        ' Only the date prefix is compared, since the printed time varies.
        Assert.StartsWith("印字日時 : " & Format(Now, "yyyy年MM月dd日"), dicHead("lblDATE"))
        Assert.Equal("1", dicHead("txtPage"))
        Assert.True(dicHead.ContainsKey("Label5"))

        ' With 1, the header drops txtPage and Label5 and shows txtTotalPage.
        gintIniTotalPage = 1
        Dim rpt = fnc実行()
        dicHead = fnc表示(rpt, "PageHeader")
        Assert.False(dicHead.ContainsKey("txtPage"))
        Assert.False(dicHead.ContainsKey("Label5"))
        Assert.Equal("1", dicHead("txtTotalPage"))
        Assert.Equal(9.66F, rpt.Sections("PageHeader").Controls(11).Left)
        Assert.Equal(DataDynamics.ActiveReports.SummaryRunning.All, CType(rpt.Sections("PageHeader").Controls(9), DataDynamics.ActiveReports.TextBox).SummaryRunning)
    End Sub

    <Fact>
    Public Sub 検索条件はPOSY順()
        ' Positions 0, 1, 2 and 5 order the items as 仕入先, 店舗, 支払予定日, 分類, which become lbl1 to
        ' lbl4. The leading * of the caption does not print, and To flag 0 leaves 分類 with its From
        ' value only.
        sub項目設定(7, 1, 0, "*仕入先", 1)
        sub項目設定(5, 1, 5, "分類", 0)
        gFrmプリント範囲.txt仕入先From.Text = "100"
        gFrmプリント範囲.txt仕入先To.Text = "310"
        gFrmプリント範囲.txt日付From.Text = "2026/01/01"
        gFrmプリント範囲.txt日付To.Text = "2026/02/28"
        gFrmプリント範囲.txt分類From.Text = "A"
        gFrmプリント範囲.txt分類To.Text = "Z"
        Dim dicHead = fnc表示(fnc実行(), "PageHeader")

        Assert.Equal({"仕入先", "100", "～", "310"}, {dicHead("lbl1"), dicHead("lbl1From"), dicHead("lbl1Kara"), dicHead("lbl1To")})
        Assert.Equal({"店舗", "支払予定日", "分類"}, {dicHead("lbl2"), dicHead("lbl3"), dicHead("lbl4")})
        Assert.Equal({"2026/01/01", "2026/02/28"}, {dicHead("lbl3From"), dicHead("lbl3To")})
        Assert.Equal("A", dicHead("lbl4From"))
        Assert.False(dicHead.ContainsKey("lbl4To") OrElse dicHead.ContainsKey("lbl4Kara") OrElse dicHead.ContainsKey("lbl5"))
    End Sub

    <Fact>
    Public Sub 選択項目と見出し()
        ' The asserts show that lbl12 shows group 1, lbl11 group 2 and lbl13 group 3. Type 2
        ' selects the second choice name.
        gintRbn1_Type = 2
        gintRbn2_Type = 1
        gintRbn3_Type = 2
        Dim rpt = fnc実行()
        Dim dicHead = fnc表示(rpt, "PageHeader")
        Assert.Equal({"出力区分  残高あり", "支払方法  振込", "並び順  仕入先順"}, {dicHead("lbl12"), dicHead("lbl11"), dicHead("lbl13")})
        Assert.Equal({"支払予定日", "仕入先", "仕入先名", "締日", "前月残", "今回支払", "メモ2"},
                     {dicHead("lblH01"), dicHead("lblH02"), dicHead("lblH03"), dicHead("lblH04"), dicHead("lblH05"), dicHead("lblH10"), dicHead("lblH12")})
        Assert.Equal("日計", fnc表示(rpt, "GF_HDATE_D")("lblH101"))
        Assert.Equal("月計", fnc表示(rpt, "GF_HDATE_M")("lblH201"))
    End Sub

    <Fact>
    Public Sub 明細なしと取込エラー()
        ' The header line alone gives an empty table. No row is fetched, so only the page header
        ' and footer print.
        sub明細読込(mstrRows.Take(1).ToArray())
        Assert.Equal({"PageHeader", "PageFooter"}, fnc実行().Document.Sections.Select(Function(s) s.Name))

        sub明細読込(mstrRows)
        ' A DBNull HARAI in the second row makes the run throw InvalidCastException, and only the
        ' first row's detail is recorded before that.
        gdtbMain.Rows(1)("HARAI") = DBNull.Value
        Dim rpt As New RptMT0892_Out
        Assert.Throws(Of InvalidCastException)(Sub() rpt.Run())
        Assert.Equal(1, rpt.Document.Sections.Where(Function(s) s.Name = "Detail").Count)
    End Sub

    <Fact>
    Public Sub 自由選択はフラグ10と11()
        ' Flags 11 and 10 both print 自由選択 in place of a range. 部門 at position 4 becomes the fourth
        ' line, lbl4.
        sub項目設定(1, 11, 1, "店舗", 1)
        sub項目設定(6, 10, 4, "部門", 1)
        Dim dicHead = fnc表示(fnc実行(), "PageHeader")
        Assert.Equal({"店舗", "自由選択"}, {dicHead("lbl1"), dicHead("lbl1From")})
        Assert.Equal({"部門", "自由選択"}, {dicHead("lbl4"), dicHead("lbl4From")})
        Assert.False(dicHead.ContainsKey("lbl1Kara") OrElse dicHead.ContainsKey("lbl4Kara"))
    End Sub

    <Fact>
    Public Sub 店舗指定と日付Toなしは自のみ()
        ' 店舗 with flag 0 and store 12 prints only the From value 12. Hiding the date To box
        ' removes that item's ～ and To.
        gintIni処理店舗 = 12
        sub項目設定(1, 0, 1, "店舗", 1)
        gFrmプリント範囲.txt店舗From.Text = "12"
        gFrmプリント範囲.txt日付To.Visible = False
        Dim dicHead = fnc表示(fnc実行(), "PageHeader")
        Assert.Equal({"店舗", "12", "支払予定日"}, {dicHead("lbl1"), dicHead("lbl1From"), dicHead("lbl2")})
        Assert.False(dicHead.ContainsKey("lbl1Kara") OrElse dicHead.ContainsKey("lbl1To") OrElse dicHead.ContainsKey("lbl2Kara") OrElse dicHead.ContainsKey("lbl2To"))
    End Sub

    <Fact>
    Public Sub 検索条件は10件まで()
        ' Items 4 to 14 take positions 1 to 11, so 項目10 lands on lbl10 and 項目11 is dropped: at
        ' most ten conditions print.
        sub項目設定(1, 0, 0, "店舗", 0)
        sub項目設定(3, 0, 0, "支払予定日", 0)
        For intNo = 1 To 11
            sub項目設定(intNo + 3, 1, intNo, "項目" & intNo, 0)
        Next
        Dim dicHead = fnc表示(fnc実行(), "PageHeader")
        Assert.Equal("項目10", dicHead("lbl10"))
        Assert.DoesNotContain("項目11", dicHead.Values)
    End Sub

    <Fact>
    Public Sub 選択項目の種別が範囲外ならレイアウトのまま()
        ' A type outside 1 and 2 leaves lbl11 with its layout text.
        gintRbn2_Type = 9
        Assert.Equal("発注種別1", fnc表示(fnc実行(), "PageHeader")("lbl11"))
    End Sub

End Class
