''' <summary>
''' MT0892 プログラムの呼び出し側の役: ROWS.csv を gdtbMain に読み、印刷前の共通変数と印刷範囲指定画面を
''' 設定し、引数 name=value を反映して RptMT0892_Out を印刷し、印刷したセクションとしおりを標準出力に書く。
''' </summary>
Public Module modMT0892Example

    Public Function Main(ByVal args() As String) As Integer
        ' With no CSV path the program writes usage to standard error and exits with 1. Otherwise
        ' it returns 0 once the report lines are written.
        If args.Length = 0 Then
            Console.Error.WriteLine("使い方: MT0892Example.exe ROWS.csv [name=value ...]")
            Return 1
        End If
        ' The order matters. Rows are loaded first, then the defaults, then the arguments, so each
        ' name=value overrides a default from sub印刷条件設定 and fnc印刷 sees the final state.
        sub明細読込(IO.File.ReadAllLines(args(0)))
        sub印刷条件設定()
        For Each strArg In args.Skip(1)
            sub引数設定(strArg)
        Next
        For Each strLine In fnc印刷()
            Console.WriteLine(strLine)
        Next
        Return 0
    End Function

    ''' <summary>1 行目を列名（HDATE, SIIRE, ...）として、CSV の各行を gdtbMain に入れる。</summary>
    Public Sub sub明細読込(ByVal strLines() As String)
        ' Replaces any earlier table, so a second call discards the previous rows. An empty array
        ' throws on strLines(0).
        gdtbMain = New DataTable
        For Each strCol In strLines(0).Split(","c)
            ' Columns are added with no type, so every value is stored as a String.
            gdtbMain.Columns.Add(strCol)
        Next
        ' Blank lines are skipped. Fields are split on every comma with no quoting. Fewer fields
        ' than columns leave the rest DBNull, and more fields make Rows.Add throw.
        For Each strLine In strLines.Skip(1).Where(Function(s) s <> "")
            gdtbMain.Rows.Add(strLine.Split(","c))
        Next
    End Sub

    ''' <summary>プログラムが印刷前に設定する共通変数と印刷範囲指定画面。</summary>
    Public Sub sub印刷条件設定()
        gstrPGMID = "MT0892"
        gstrVER = "1.0.0"
        gHeaderTitle = "支払予定表"
        ' This sequence is what the page header prints as txtSEQ; the tests set 42 and expect
        ' "42".
        gobjCommDB = New clsCommDB With {.mintPrintSEQ_999 = 1}
        ' The tests show that 0 keeps txtPage and Label5 in the header, while 1 hides them and
        ' shows txtTotalPage.
        gintIniTotalPage = 0
        gintIni処理店舗 = 99999
        gintRbn1_Type = 1
        gintRbn2_Type = 1
        gintRbn3_Type = 1
        gcntFP = New cntFP

        ' The form must exist before sub項目設定, which writes into its gudt項目Data array.
        gFrmプリント範囲 = New Frmプリント範囲.mFrmプリント範囲
        gFrmプリント範囲.lbl年月.Visible = False
        ' Positions 1, 2 and 3 make the header list 店舗, 支払予定日 and 仕入先 in that order.
        sub項目設定(1, 1, 1, "店舗", 1)
        sub項目設定(3, 1, 2, "支払予定日", 1)
        sub項目設定(7, 1, 3, "仕入先", 1)

        ' Indexes 1 to 3 pair with gintRbn1_Type to gintRbn3_Type. Type 1 or 2 selects mstrchkNm1
        ' or mstrchkNm2 for the header text.
        gudtラジオボックス項目Data(1) = New udtラジオボックス項目Data With {.mintFlag = 1, .mstrGbxNm = "出力区分", .mstrchkNm1 = "全件", .mstrchkNm2 = "残高あり"}
        gudtラジオボックス項目Data(2) = New udtラジオボックス項目Data With {.mintFlag = 1, .mstrGbxNm = "支払方法", .mstrchkNm1 = "振込", .mstrchkNm2 = "手形"}
        gudtラジオボックス項目Data(3) = New udtラジオボックス項目Data With {.mintFlag = 1, .mstrGbxNm = "並び順", .mstrchkNm1 = "支払予定日順", .mstrchkNm2 = "仕入先順"}

        gudt帳票ヘッダー項目Data(1) = New udt帳票ヘッダー項目Data With {
            .mstrHeaderNm1 = "支払予定日", .mstrHeaderNm2 = "仕入先", .mstrHeaderNm3 = "仕入先名", .mstrHeaderNm4 = "締日",
            .mstrHeaderNm5 = "前月残", .mstrHeaderNm6 = "仕入計", .mstrHeaderNm7 = "支払額", .mstrHeaderNm8 = "残高",
            .mstrHeaderNm9 = "前回支払", .mstrHeaderNm10 = "今回支払", .mstrHeaderNm11 = "メモ1", .mstrHeaderNm12 = "メモ2"}
        ' Index 2 holds the captions of the day and month total footers.
        gudt帳票ヘッダー項目Data(2) = New udt帳票ヘッダー項目Data With {.mstrHeaderNm1 = "日計", .mstrHeaderNm2 = "月計"}
    End Sub

    ''' <summary>印刷範囲指定画面の項目 intNo の設定（フラグ、縦位置、名称、To 表示フラグ）。</summary>
    Public Sub sub項目設定(ByVal intNo As Integer, ByVal intFlag As Integer, ByVal intPosY As Integer, ByVal strName As String, ByVal intToFlag As Integer)
        gFrmプリント範囲.gudt項目Data(intNo) = New Frmプリント範囲.mFrmプリント範囲.udt項目Data With {.mintFlag = intFlag, .mintPosY = intPosY, .mstrName = strName, .mintToTxtFlag = intToFlag}
    End Sub

    ''' <summary>name=value を、その名前の印刷範囲指定画面の入力欄、または共通変数（Integer）に設定する。</summary>
    Public Sub sub引数設定(ByVal strArg As String)
        Dim strPair = strArg.Split("="c)
        ' The name is looked up first as a public field of the range form, such as txt仕入先From,
        ' whose value must be a TextBox. Any other name is set on a public field of modMT0892 as
        ' CInt of the value. A non-numeric value, an unknown name (GetField gives Nothing) or an
        ' argument without = all throw.
        Dim fldText = GetType(Frmプリント範囲.mFrmプリント範囲).GetField(strPair(0))
        If fldText IsNot Nothing Then
            CType(fldText.GetValue(gFrmプリント範囲), TextBox).Text = strPair(1)
        Else
            GetType(modMT0892).GetField(strPair(0)).SetValue(Nothing, CInt(strPair(1)))
        End If
    End Sub

    ''' <summary>RptMT0892_Out を印刷し、セクションごとに 1 行（網掛けは *）としおりを返す。</summary>
    Public Function fnc印刷() As List(Of String)
        Dim rpt As New RptMT0892_Out
        rpt.Run()
        ' Each printed section becomes one line: its name, " *" when its background is Gainsboro,
        ' then its visible texts joined by " | ". Bookmarks follow after all the sections.
        Dim lstLines = rpt.Document.Sections.Select(Function(sec) sec.Name & If(sec.BackColor = Color.Gainsboro, " *", "") & ": " & String.Join(" | ", sec.Texts)).ToList()
        lstLines.AddRange(rpt.Document.Bookmarks.Select(Function(s) "しおり: " & s))
        Return lstLines
    End Function

End Module
