' Produces an ActiveReports listing of the rows in the shared table gdtbMain, with a page header
' that echoes the search conditions from the gFrmプリント範囲 form and three radio-button groups. The
' constructor loads the .rpx layout and binds sections and controls by position. DataInitialize
' registers the unbound fields, fills the one-off header values and builds the condition labels.
' FetchData hands over one formatted gdtbMain row per call until the cursor mintI passes the
' captured row count. Detail_Format copies each row's date into both group footers, adds a
' bookmark and alternates the band colour.
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
Imports ActiveReports = DataDynamics.ActiveReports

''' <summary>
''' mintI is set only by its initializer and by FetchData, so an instance walks gdtbMain once;
''' running the same instance a second time produces no detail rows, because the first FetchData
''' call already finds the cursor past the end.
''' </summary>
Public Class RptMT0892_Out
    Inherits ActiveReport
    ''' <summary>
    ''' Zero-based index of the next gdtbMain row for FetchData. After each fetch it also equals the
    ''' number of rows handed over so far, which is why it is written straight into the progress
    ''' slot.
    ''' </summary>
    Dim mintI As Integer = 0
    ''' <summary>
    ''' Parity counter for the alternating Detail background. DataInitialize sets it to 0 before any
    ''' row is formatted, so Detail_Format never sees this initial 1.
    ''' </summary>
    Dim i As Integer = 1
    ''' <summary>
    ''' Captured once, while the instance is constructed, because field initializers run inside New.
    ''' gdtbMain must therefore already be filled, and not Nothing, when the report is created; rows
    ''' added to it later are never fetched.
    ''' </summary>
    Dim mintDitailMax As Integer = gdtbMain.Rows.Count
    ''' <summary>
    ''' Row most recently read by FetchData. Only that handler reads it, and each call overwrites it
    ''' before converting the columns.
    ''' </summary>
    Dim Row_Main As DataRow
    ''' <summary>
    ''' InitializeReport has to run here, after the base constructor, because every section and
    ''' control field below stays Nothing until the layout has been loaded and bound.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeReport()
    End Sub
#Region " ActiveReports 設計ツールで生成されたコード "

    'この呼び出しは ActiveReports 設計ツールで必要です。
    Public WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader = Nothing
    ''' <summary>
    ''' Section fields are declared WithEvents so that handlers such as Detail_Format can attach
    ''' through Handles; InitializeReport assigns each one from the loaded layout by section name.
    ''' </summary>
    Private WithEvents GH_HDATE_M As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents GH_HDATE_D As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    Private WithEvents GF_HDATE_D As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents GF_HDATE_M As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter = Nothing
    ''' <summary>
    ''' The control fields below are filled by position in InitializeReport. For each condition slot
    ''' from 1 to 10, Sub検索条件設定 shows a name label, a From label and, when a range is wanted, a Kara
    ''' label and a To label.
    ''' </summary>
    Private txtHead As DataDynamics.ActiveReports.TextBox
    Private Label1 As DataDynamics.ActiveReports.Label
    Private Label3 As DataDynamics.ActiveReports.Label
    Private Label4 As DataDynamics.ActiveReports.Label
    Private txtPGMID As DataDynamics.ActiveReports.TextBox
    Private txtVer As DataDynamics.ActiveReports.TextBox
    Private txtSEQ As DataDynamics.ActiveReports.TextBox
    Private lblDATE As DataDynamics.ActiveReports.Label
    Private txtPage As DataDynamics.ActiveReports.TextBox
    Private txtTotalPage As DataDynamics.ActiveReports.TextBox
    Private Label5 As DataDynamics.ActiveReports.Label
    Private Label6 As DataDynamics.ActiveReports.Label
    Private lbl1 As ActiveReports.Label
    Private lbl2 As ActiveReports.Label
    Private lbl3 As ActiveReports.Label
    Private lbl4 As ActiveReports.Label
    Private lbl5 As ActiveReports.Label
    Private lbl6 As ActiveReports.Label
    Private lbl1Kara As ActiveReports.Label
    Private lbl2Kara As ActiveReports.Label
    Private lbl4Kara As ActiveReports.Label
    Private lbl3Kara As ActiveReports.Label
    Private lbl1From As ActiveReports.Label
    Private lbl1To As ActiveReports.Label
    Private lbl2From As ActiveReports.Label
    Private lbl2To As ActiveReports.Label
    Private lbl3From As ActiveReports.Label
    Private lbl4From As ActiveReports.Label
    Private lbl3To As ActiveReports.Label
    Private lbl4To As ActiveReports.Label
    Private lbl5Kara As ActiveReports.Label
    Private lbl6Kara As ActiveReports.Label
    Private lbl5From As ActiveReports.Label
    Private lbl6From As ActiveReports.Label
    Private lbl5To As ActiveReports.Label
    Private lbl6To As ActiveReports.Label
    Private lbl7 As ActiveReports.Label
    Private lbl8 As ActiveReports.Label
    Private lbl7Kara As ActiveReports.Label
    Private lbl8Kara As ActiveReports.Label
    Private lbl7From As ActiveReports.Label
    Private lbl8From As ActiveReports.Label
    Private lbl7To As ActiveReports.Label
    Private lbl8To As ActiveReports.Label
    Private lbl9 As ActiveReports.Label
    Private lbl10 As ActiveReports.Label
    Private lbl9Kara As ActiveReports.Label
    Private lbl9From As ActiveReports.Label
    Private lbl10From As ActiveReports.Label
    Private lbl9To As ActiveReports.Label
    Private lbl10To As ActiveReports.Label
    Private lbl10Kara As ActiveReports.Label
    ''' <summary>
    ''' lbl11, lbl12 and lbl13 show the chosen option of the three radio-button groups; sub検索条件設定処理
    ''' makes them visible only when the matching group's flag is 1.
    ''' </summary>
    Private lbl12 As ActiveReports.Label
    Private lbl11 As ActiveReports.Label
    Private lbl13 As ActiveReports.Label
    Private Line1 As DataDynamics.ActiveReports.Line
    Private LineHead As DataDynamics.ActiveReports.Line
    ''' <summary>
    ''' lblH01 to lblH12 receive the column headings from gudt帳票ヘッダー項目Data(1) during DataInitialize,
    ''' so the headings can change without editing the layout.
    ''' </summary>
    Private lblH01 As DataDynamics.ActiveReports.Label
    Private lblH02 As DataDynamics.ActiveReports.Label
    Private lblH05 As DataDynamics.ActiveReports.Label
    Private lblH06 As DataDynamics.ActiveReports.Label
    Private lblH07 As DataDynamics.ActiveReports.Label
    Private lblH08 As DataDynamics.ActiveReports.Label
    Private lblH09 As DataDynamics.ActiveReports.Label
    Private lblH10 As DataDynamics.ActiveReports.Label
    Private lblH03 As DataDynamics.ActiveReports.Label
    Private lblH11 As DataDynamics.ActiveReports.Label
    Private lblH12 As DataDynamics.ActiveReports.Label
    Private lblH04 As DataDynamics.ActiveReports.Label
    Private lblHDate As DataDynamics.ActiveReports.Label
    Private lblSIIRE As DataDynamics.ActiveReports.Label
    Private lblZENZAN As DataDynamics.ActiveReports.Label
    Private lblSDKEI As DataDynamics.ActiveReports.Label
    Private lblHARAI As DataDynamics.ActiveReports.Label
    Private lblZAN As DataDynamics.ActiveReports.Label
    Private lblZENHARAI As DataDynamics.ActiveReports.Label
    Private lblNET As DataDynamics.ActiveReports.Label
    Private lblSIIRENM As DataDynamics.ActiveReports.Label
    Private lblMEMO1 As DataDynamics.ActiveReports.Label
    Private lblMEMO2 As DataDynamics.ActiveReports.Label
    Private lblSDATE As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' lblGH_Hdate_D sits in the GF_HDATE_D footer and lblGH_Hdate_M in GF_HDATE_M. Detail_Format
    ''' rewrites both for every detail row, so a footer prints the values left by the last row of
    ''' its group.
    ''' </summary>
    Private lblGH_Hdate_D As DataDynamics.ActiveReports.Label
    Private TextBox6 As DataDynamics.ActiveReports.TextBox
    Private TextBox7 As DataDynamics.ActiveReports.TextBox
    Private TextBox8 As DataDynamics.ActiveReports.TextBox
    Private TextBox9 As DataDynamics.ActiveReports.TextBox
    Private TextBox10 As DataDynamics.ActiveReports.TextBox
    Private TextBox11 As DataDynamics.ActiveReports.TextBox
    Private Line2 As DataDynamics.ActiveReports.Line
    Private lblH101 As DataDynamics.ActiveReports.Label
    Private lblGH_Hdate_M As DataDynamics.ActiveReports.Label
    Private Line As DataDynamics.ActiveReports.Line
    Private TextBox1 As DataDynamics.ActiveReports.TextBox
    Private TextBox As DataDynamics.ActiveReports.TextBox
    Private TextBox2 As DataDynamics.ActiveReports.TextBox
    Private TextBox3 As DataDynamics.ActiveReports.TextBox
    Private TextBox4 As DataDynamics.ActiveReports.TextBox
    Private TextBox5 As DataDynamics.ActiveReports.TextBox
    Private lblH201 As DataDynamics.ActiveReports.Label
    'メモ: 以下のプロシージャは ActiveReports 設計ツールで必要です。
    'デザイナを使用して変更できます。 
    'コード エディタを使用して変更しないでください。
    Public Sub InitializeReport()
        ' Loads the layout from the resource named after the report's namespace and file. The
        ' section names and control indices used below must match that .rpx: adding, removing or
        ' reordering a control in the designer shifts every later index, which can make a CType
        ' throw InvalidCastException or bind a field to the wrong control.
        Me.LoadLayout(Me.GetType, "MT0892.RptMT0892_Out.rpx")
        Me.PageHeader = CType(Me.Sections("PageHeader"), DataDynamics.ActiveReports.PageHeader)
        Me.GH_HDATE_M = CType(Me.Sections("GH_HDATE_M"), DataDynamics.ActiveReports.GroupHeader)
        Me.GH_HDATE_D = CType(Me.Sections("GH_HDATE_D"), DataDynamics.ActiveReports.GroupHeader)
        Me.Detail = CType(Me.Sections("Detail"), DataDynamics.ActiveReports.Detail)
        Me.GF_HDATE_D = CType(Me.Sections("GF_HDATE_D"), DataDynamics.ActiveReports.GroupFooter)
        Me.GF_HDATE_M = CType(Me.Sections("GF_HDATE_M"), DataDynamics.ActiveReports.GroupFooter)
        Me.PageFooter = CType(Me.Sections("PageFooter"), DataDynamics.ActiveReports.PageFooter)
        ' PageHeader Controls(0) to Controls(68) are taken in layout order. The field names here
        ' are the only link between the code and those positions.
        Me.txtHead = CType(Me.PageHeader.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.Label1 = CType(Me.PageHeader.Controls(1), DataDynamics.ActiveReports.Label)
        Me.Label3 = CType(Me.PageHeader.Controls(2), DataDynamics.ActiveReports.Label)
        Me.Label4 = CType(Me.PageHeader.Controls(3), DataDynamics.ActiveReports.Label)
        Me.txtPGMID = CType(Me.PageHeader.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.txtVer = CType(Me.PageHeader.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.txtSEQ = CType(Me.PageHeader.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.lblDATE = CType(Me.PageHeader.Controls(7), DataDynamics.ActiveReports.Label)
        Me.txtPage = CType(Me.PageHeader.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.txtTotalPage = CType(Me.PageHeader.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.Label5 = CType(Me.PageHeader.Controls(10), DataDynamics.ActiveReports.Label)
        Me.Label6 = CType(Me.PageHeader.Controls(11), DataDynamics.ActiveReports.Label)
        Me.lbl1 = CType(Me.PageHeader.Controls(12), ActiveReports.Label)
        Me.lbl2 = CType(Me.PageHeader.Controls(13), ActiveReports.Label)
        Me.lbl3 = CType(Me.PageHeader.Controls(14), ActiveReports.Label)
        Me.lbl4 = CType(Me.PageHeader.Controls(15), ActiveReports.Label)
        Me.lbl5 = CType(Me.PageHeader.Controls(16), ActiveReports.Label)
        Me.lbl6 = CType(Me.PageHeader.Controls(17), ActiveReports.Label)
        Me.lbl1Kara = CType(Me.PageHeader.Controls(18), ActiveReports.Label)
        Me.lbl2Kara = CType(Me.PageHeader.Controls(19), ActiveReports.Label)
        Me.lbl4Kara = CType(Me.PageHeader.Controls(20), ActiveReports.Label)
        Me.lbl3Kara = CType(Me.PageHeader.Controls(21), ActiveReports.Label)
        Me.lbl1From = CType(Me.PageHeader.Controls(22), ActiveReports.Label)
        Me.lbl1To = CType(Me.PageHeader.Controls(23), ActiveReports.Label)
        Me.lbl2From = CType(Me.PageHeader.Controls(24), ActiveReports.Label)
        Me.lbl2To = CType(Me.PageHeader.Controls(25), ActiveReports.Label)
        Me.lbl3From = CType(Me.PageHeader.Controls(26), ActiveReports.Label)
        Me.lbl4From = CType(Me.PageHeader.Controls(27), ActiveReports.Label)
        Me.lbl3To = CType(Me.PageHeader.Controls(28), ActiveReports.Label)
        Me.lbl4To = CType(Me.PageHeader.Controls(29), ActiveReports.Label)
        Me.lbl5Kara = CType(Me.PageHeader.Controls(30), ActiveReports.Label)
        Me.lbl6Kara = CType(Me.PageHeader.Controls(31), ActiveReports.Label)
        Me.lbl5From = CType(Me.PageHeader.Controls(32), ActiveReports.Label)
        Me.lbl6From = CType(Me.PageHeader.Controls(33), ActiveReports.Label)
        Me.lbl5To = CType(Me.PageHeader.Controls(34), ActiveReports.Label)
        Me.lbl6To = CType(Me.PageHeader.Controls(35), ActiveReports.Label)
        Me.lbl7 = CType(Me.PageHeader.Controls(36), ActiveReports.Label)
        Me.lbl8 = CType(Me.PageHeader.Controls(37), ActiveReports.Label)
        Me.lbl7Kara = CType(Me.PageHeader.Controls(38), ActiveReports.Label)
        Me.lbl8Kara = CType(Me.PageHeader.Controls(39), ActiveReports.Label)
        Me.lbl7From = CType(Me.PageHeader.Controls(40), ActiveReports.Label)
        Me.lbl8From = CType(Me.PageHeader.Controls(41), ActiveReports.Label)
        Me.lbl7To = CType(Me.PageHeader.Controls(42), ActiveReports.Label)
        Me.lbl8To = CType(Me.PageHeader.Controls(43), ActiveReports.Label)
        Me.lbl9 = CType(Me.PageHeader.Controls(44), ActiveReports.Label)
        Me.lbl10 = CType(Me.PageHeader.Controls(45), ActiveReports.Label)
        Me.lbl9Kara = CType(Me.PageHeader.Controls(46), ActiveReports.Label)
        Me.lbl9From = CType(Me.PageHeader.Controls(47), ActiveReports.Label)
        Me.lbl10From = CType(Me.PageHeader.Controls(48), ActiveReports.Label)
        Me.lbl9To = CType(Me.PageHeader.Controls(49), ActiveReports.Label)
        Me.lbl10To = CType(Me.PageHeader.Controls(50), ActiveReports.Label)
        Me.lbl10Kara = CType(Me.PageHeader.Controls(51), ActiveReports.Label)
        Me.lbl12 = CType(Me.PageHeader.Controls(52), ActiveReports.Label)
        Me.lbl11 = CType(Me.PageHeader.Controls(53), ActiveReports.Label)
        Me.lbl13 = CType(Me.PageHeader.Controls(54), ActiveReports.Label)
        Me.Line1 = CType(Me.PageHeader.Controls(55), DataDynamics.ActiveReports.Line)
        Me.LineHead = CType(Me.PageHeader.Controls(56), DataDynamics.ActiveReports.Line)
        Me.lblH01 = CType(Me.PageHeader.Controls(57), DataDynamics.ActiveReports.Label)
        Me.lblH02 = CType(Me.PageHeader.Controls(58), DataDynamics.ActiveReports.Label)
        Me.lblH05 = CType(Me.PageHeader.Controls(59), DataDynamics.ActiveReports.Label)
        Me.lblH06 = CType(Me.PageHeader.Controls(60), DataDynamics.ActiveReports.Label)
        Me.lblH07 = CType(Me.PageHeader.Controls(61), DataDynamics.ActiveReports.Label)
        Me.lblH08 = CType(Me.PageHeader.Controls(62), DataDynamics.ActiveReports.Label)
        Me.lblH09 = CType(Me.PageHeader.Controls(63), DataDynamics.ActiveReports.Label)
        Me.lblH10 = CType(Me.PageHeader.Controls(64), DataDynamics.ActiveReports.Label)
        Me.lblH03 = CType(Me.PageHeader.Controls(65), DataDynamics.ActiveReports.Label)
        Me.lblH11 = CType(Me.PageHeader.Controls(66), DataDynamics.ActiveReports.Label)
        Me.lblH12 = CType(Me.PageHeader.Controls(67), DataDynamics.ActiveReports.Label)
        Me.lblH04 = CType(Me.PageHeader.Controls(68), DataDynamics.ActiveReports.Label)
        ' The Detail labels are read back in Detail_Format. By then the engine has bound them to
        ' the fields filled in FetchData, so their Text already holds the formatted values.
        Me.lblHDate = CType(Me.Detail.Controls(0), DataDynamics.ActiveReports.Label)
        Me.lblSIIRE = CType(Me.Detail.Controls(1), DataDynamics.ActiveReports.Label)
        Me.lblZENZAN = CType(Me.Detail.Controls(2), DataDynamics.ActiveReports.Label)
        Me.lblSDKEI = CType(Me.Detail.Controls(3), DataDynamics.ActiveReports.Label)
        Me.lblHARAI = CType(Me.Detail.Controls(4), DataDynamics.ActiveReports.Label)
        Me.lblZAN = CType(Me.Detail.Controls(5), DataDynamics.ActiveReports.Label)
        Me.lblZENHARAI = CType(Me.Detail.Controls(6), DataDynamics.ActiveReports.Label)
        Me.lblNET = CType(Me.Detail.Controls(7), DataDynamics.ActiveReports.Label)
        Me.lblSIIRENM = CType(Me.Detail.Controls(8), DataDynamics.ActiveReports.Label)
        Me.lblMEMO1 = CType(Me.Detail.Controls(9), DataDynamics.ActiveReports.Label)
        Me.lblMEMO2 = CType(Me.Detail.Controls(10), DataDynamics.ActiveReports.Label)
        Me.lblSDATE = CType(Me.Detail.Controls(11), DataDynamics.ActiveReports.Label)
        ' GF_HDATE_D holds the caption label, six text boxes, a line and lblH101, whose text comes
        ' from the header data in sub検索条件設定処理.
        Me.lblGH_Hdate_D = CType(Me.GF_HDATE_D.Controls(0), DataDynamics.ActiveReports.Label)
        Me.TextBox6 = CType(Me.GF_HDATE_D.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.TextBox7 = CType(Me.GF_HDATE_D.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.TextBox8 = CType(Me.GF_HDATE_D.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.TextBox9 = CType(Me.GF_HDATE_D.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.TextBox10 = CType(Me.GF_HDATE_D.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.TextBox11 = CType(Me.GF_HDATE_D.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.Line2 = CType(Me.GF_HDATE_D.Controls(7), DataDynamics.ActiveReports.Line)
        Me.lblH101 = CType(Me.GF_HDATE_D.Controls(8), DataDynamics.ActiveReports.Label)
        ' GF_HDATE_M mirrors the day footer: a caption label rewritten in Detail_Format, a line,
        ' six text boxes and lblH201.
        Me.lblGH_Hdate_M = CType(Me.GF_HDATE_M.Controls(0), DataDynamics.ActiveReports.Label)
        Me.Line = CType(Me.GF_HDATE_M.Controls(1), DataDynamics.ActiveReports.Line)
        Me.TextBox1 = CType(Me.GF_HDATE_M.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.TextBox = CType(Me.GF_HDATE_M.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.TextBox2 = CType(Me.GF_HDATE_M.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.TextBox3 = CType(Me.GF_HDATE_M.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.TextBox4 = CType(Me.GF_HDATE_M.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.TextBox5 = CType(Me.GF_HDATE_M.Controls(7), DataDynamics.ActiveReports.TextBox)
        Me.lblH201 = CType(Me.GF_HDATE_M.Controls(8), DataDynamics.ActiveReports.Label)
    End Sub

#End Region

    ''' <summary>
    ''' Runs once before the first FetchData call. Everything that must be in place before data
    ''' flows happens here: the total-page layout tweak, the condition header, field registration,
    ''' the constant header values and the progress total.
    ''' </summary>
    Private Sub RptMT0892_Out_DataInitialize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.DataInitialize

        ' When gintIniTotalPage is 1, the separate page-number box and its label are hidden and
        ' Label6 is moved to the left position 9.66, so only the total-page box and Label6 remain.
        If gintIniTotalPage = 1 Then
            Label6.Left = 9.66
            ' SummaryRunning.All makes the total-page box accumulate over the whole report instead
            ' of restarting in each group.
            txtTotalPage.SummaryRunning = SummaryRunning.All
            txtPage.Visible = False
            Label5.Visible = False
        End If

        '検索条件
        sub検索条件設定処理()

        ' Registers unbound fields by name. The names must match the DataField values of the
        ' layout controls, and each field must exist before its Value is set below or in
        ' FetchData, or the lookup by name fails.
        Fields.Add("PGMID")
        Fields.Add("VER")
        Fields.Add("SEQ")
        Fields.Add("DATE")
        Fields.Add("TITLE")
        Fields.Add("HDATE")
        Fields.Add("HDATE_M")
        Fields.Add("SIIRE")
        Fields.Add("SIIRENM")
        Fields.Add("SDATE")
        Fields.Add("ZENZAN")
        Fields.Add("SDKEI")
        Fields.Add("HARAI")
        Fields.Add("ZAN")
        Fields.Add("ZENHARAI")
        Fields.Add("NET")
        Fields.Add("MEMO1")
        Fields.Add("MEMO2")

        ' Resets the colour parity so the first detail row is always formatted with i = 0 and gets
        ' the grey band.
        i = 0

        ' These header fields are set only here and FetchData never writes them, so every record
        ' carries the same program ID, version, sequence, print time and title.
        Fields("PGMID").Value = gstrPGMID
        Fields("VER").Value = gstrVER
        ' "#######0" gives plain digits with no separators and at least one digit; for example 0
        ' prints "0" and 1234 prints "1234".
        Fields("SEQ").Value = Format(gobjCommDB.mintPrintSEQ_999, "#######0")
        ' Now is read once, here, so every page shows the same print timestamp even if rendering
        ' takes longer. The text around the pattern letters is printed literally.
        Fields("DATE").Value = Format(Now, "印字日時 : yyyy年MM月dd日 HH:mm:ss")
        Fields("TITLE").Value = gHeaderTitle

        ' Slot 0 of gcntFP.mcntFPintPbar receives the total row count. FetchData later writes the
        ' running count to slot 1, so the two together give progress against this total.
        gcntFP.mcntFPintPbar(0) = mintDitailMax

    End Sub

    ''' <summary>
    ''' The engine calls this once per record until EOF is set to True. Each call copies one
    ''' gdtbMain row into Fields and advances mintI, so rows print in the table's current order; any
    ''' grouping therefore relies on gdtbMain already being sorted by the group keys.
    ''' </summary>
    Private Sub RptMT0892_Out_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles MyBase.FetchData

        ' With mintDitailMax = 3, rows 0, 1 and 2 are read, and the fourth call, where mintI = 3 >
        ' 2, ends the data. An empty table ends at the first call and produces no detail rows.
        If mintI > mintDitailMax - 1 Then
            eArgs.EOF = True
            Return
        End If

        ' Indexes by position, so the table must not shrink between construction and the end of
        ' the run, or this read goes out of range.
        Row_Main = gdtbMain.Rows(mintI)

        ' HDATE is an eight-digit integer split by the mask; for example 12345678 prints
        ' "1234/56/78". A non-numeric or DBNull value makes CInt throw and stops the run.
        Fields("HDATE").Value = Format(CInt(Row_Main.Item("HDATE")), "0000/00/00")
        ' Dividing by 100 and truncating with Int drops the last two digits: 12345678 / 100 =
        ' 123456.78, and Int gives 123456. Rows whose HDATE differs only in those two digits
        ' therefore share one HDATE_M value, zero-padded into the same eight-digit mask.
        Fields("HDATE_M").Value = Format(Int(CInt(Row_Main.Item("HDATE")) / 100), "0000/00/00")
        ' "#0" prints the supplier value as a plain integer without padding or separators; for
        ' example 7 prints "7".
        Fields("SIIRE").Value = Format(CInt(Row_Main.Item("SIIRE")), "#0")
        ' CStr raises an exception on DBNull, so SIIRENM, MEMO1 and MEMO2 must hold values in
        ' every row.
        Fields("SIIRENM").Value = CStr(Row_Main.Item("SIIRENM"))
        Fields("SDATE").Value = Format(CInt(Row_Main.Item("SDATE")), "0000/00/00")
        ' Amounts go through CDec and "#,##0", which adds thousands separators and rounds away
        ' decimals; for example 1234567.6 prints "1,234,568" and -1234 prints "-1,234".
        Fields("ZENZAN").Value = Format(CDec(Row_Main.Item("ZENZAN")), "#,##0")
        Fields("SDKEI").Value = Format(CDec(Row_Main.Item("SDKEI")), "#,##0")
        Fields("HARAI").Value = Format(CDec(Row_Main.Item("HARAI")), "#,##0")
        Fields("ZAN").Value = Format(CDec(Row_Main.Item("ZAN")), "#,##0")
        ' ZENHARAI is derived rather than read: ZAN minus NETHARAI. For example, ZAN 5000 and
        ' NETHARAI 1200 give 3800, printed "3,800".
        Fields("ZENHARAI").Value = Format(CDec(Row_Main.Item("ZAN")) - CDec(Row_Main.Item("NETHARAI")), "#,##0")
        Fields("NET").Value = Format(CDec(Row_Main.Item("NETHARAI")), "#,##0")
        Fields("MEMO1").Value = CStr(Row_Main.Item("MEMO1"))
        Fields("MEMO2").Value = CStr(Row_Main.Item("MEMO2"))

        ' The increment comes after all reads, so the progress slot receives the count of rows
        ' already handed over; after the last row it equals mintDitailMax.
        mintI = mintI + 1
        gcntFP.mcntFPintPbar(1) = mintI
        ' Refreshes the progress display after every row, with the same argument of 6 each time.
        gcntFP.cntsubFP_Disp(6)

        ' Must be False for the engine to print the record just filled; otherwise the row that was
        ' just read would be dropped.
        eArgs.EOF = False

    End Sub

    ''' <summary>
    ''' Fires as each detail band is laid out. It uses the already bound label text instead of
    ''' Row_Main, so it sees the formatted values of the record being printed.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        ' The day footer caption takes the row's formatted date; because this repeats for every
        ' row, the footer prints the date of its group's last row.
        lblGH_Hdate_D.Text = lblHDate.Text
        ' CDate parses the formatted HDATE text, so that text must be a valid date in the current
        ' culture, or CDate throws and the run stops. The month footer caption then shows only
        ' year and month.
        lblGH_Hdate_M.Text = Format(CDate(lblHDate.Text), "yyyy年MM月")
        ' The backslash splits the bookmark into two levels: the payment date as the parent and
        ' the supplier code plus name as the child, so the table of contents groups suppliers
        ' under each date.
        Detail.AddBookmark("(支払予定日： " + lblHDate.Text + ")\(仕入先 ： " + lblSIIRE.Text + ")" + lblSIIRENM.Text)

        ' 背景色が設定できないときは初期化する
        Dim TitleColor As New System.Drawing.Color
        ' Even counts get the grey band and odd counts the default colour; with i reset to 0, rows
        ' 1, 3, 5 are grey and rows 2, 4, 6 are not.
        If i Mod 2 = 0 Then
            Detail.BackColor = Color.Gainsboro
        Else
            ' TitleColor is a default Color structure (Color.Empty), so odd rows carry no explicit
            ' fill and show the band's default appearance.
            Detail.BackColor = TitleColor
        End If

        ' Counted per formatted band rather than per data row, so the stripes follow the order in
        ' which bands are formatted.
        i = i + 1
    End Sub

    ''' <summary>
    ''' Builds the condition rows in a temporary table, sorts them by screen position, then maps the
    ''' first ten onto the header label slots; it also fills the radio-option labels and the column
    ''' headings.
    ''' </summary>
    Private Sub sub検索条件設定処理()

        Dim dtbTitle_New As New DataTable
        Dim dtbTitle_Buff As DataTable
        Dim mintMaxline As Integer
        Dim mstrSort As String
        Dim v_rowview As DataRowView

        ' The sort expression names only POSY with no direction, so the DataView sorts ascending
        ' by vertical position on the condition form.
        mstrSort = " POSY "

        'パラメータ用データテーブル（検索条件保持用）格納場所作成
        subdtbTilet_New_Set(dtbTitle_New)
        ' Starts at -1 because Sub検索条件格納 adds 1 per stored row; with three rows it ends at 2, the
        ' last valid row index. With no rows it stays -1, and the label loop runs zero times.
        mintMaxline = -1

        '値格納
        Sub検索条件格納(dtbTitle_New, mintMaxline)

        ' Sorting through the DefaultView changes only the view's order, not the table's rows,
        ' hence the copy into a second table below.
        Dim dtvTitle As DataView = dtbTitle_New.DefaultView
        ' Clone copies the columns, types and default values but no rows, giving an empty table
        ' with the same shape.
        dtbTitle_Buff = dtbTitle_New.Clone          'テーブル定義作成

        dtvTitle.Sort = mstrSort
        '新しいテーブルに入れなおし（昇順）
        For Each v_rowview In dtvTitle
            ' Rows are imported in view order, so in dtbTitle_Buff index 0 is the smallest POSY;
            ' that index decides which label slot, lbl1 to lbl10, each condition occupies.
            dtbTitle_Buff.ImportRow(v_rowview.Row)
        Next

        ' The buffer holds its own imported copies, so clearing the source leaves the sorted rows
        ' intact.
        dtbTitle_New.Clear()


        '検索条件設定処理
        Sub検索条件設定(dtbTitle_Buff, mintMaxline)

        'ラジオボックス発注種別1
        If gudtラジオボックス項目Data(2).mintFlag = 1 Then
            ' Radio entry 2 feeds lbl11 and entry 1 feeds lbl12 below; the index-to-label pairing
            ' is fixed here, not derived.
            lbl11.Visible = True
            ' gintRbn2_Type picks one of eight option names. A value outside 1 to 8 leaves lbl11
            ' visible but with whatever text the layout gave it.
            Select Case gintRbn2_Type
                Case 1
                    ' The caption joins the group name, two spaces and the chosen option; for
                    ' example group "A" with option "B" prints "A  B".
                    lbl11.Text = gudtラジオボックス項目Data(2).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(2).mstrchkNm1
                Case 2
                    lbl11.Text = gudtラジオボックス項目Data(2).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(2).mstrchkNm2
                Case 3
                    lbl11.Text = gudtラジオボックス項目Data(2).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(2).mstrchkNm3
                Case 4
                    lbl11.Text = gudtラジオボックス項目Data(2).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(2).mstrchkNm4
                Case 5
                    lbl11.Text = gudtラジオボックス項目Data(2).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(2).mstrchkNm5
                Case 6
                    lbl11.Text = gudtラジオボックス項目Data(2).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(2).mstrchkNm6
                Case 7
                    lbl11.Text = gudtラジオボックス項目Data(2).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(2).mstrchkNm7
                Case 8
                    lbl11.Text = gudtラジオボックス項目Data(2).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(2).mstrchkNm8
            End Select
        End If

        'ラジオボックス発注種別2
        If gudtラジオボックス項目Data(1).mintFlag = 1 Then
            ' Same pattern as above for radio entry 1, selected by gintRbn1_Type and shown in
            ' lbl12.
            lbl12.Visible = True
            Select Case gintRbn1_Type
                Case 1
                    lbl12.Text = gudtラジオボックス項目Data(1).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(1).mstrchkNm1
                Case 2
                    lbl12.Text = gudtラジオボックス項目Data(1).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(1).mstrchkNm2
                Case 3
                    lbl12.Text = gudtラジオボックス項目Data(1).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(1).mstrchkNm3
                Case 4
                    lbl12.Text = gudtラジオボックス項目Data(1).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(1).mstrchkNm4
                Case 5
                    lbl12.Text = gudtラジオボックス項目Data(1).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(1).mstrchkNm5
                Case 6
                    lbl12.Text = gudtラジオボックス項目Data(1).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(1).mstrchkNm6
                Case 7
                    lbl12.Text = gudtラジオボックス項目Data(1).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(1).mstrchkNm7
                Case 8
                    lbl12.Text = gudtラジオボックス項目Data(1).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(1).mstrchkNm8
            End Select
        End If

        'ラジオボックス並び順
        If gudtラジオボックス項目Data(3).mintFlag = 1 Then
            ' Same pattern for radio entry 3, selected by gintRbn3_Type and shown in lbl13.
            lbl13.Visible = True
            Select Case gintRbn3_Type
                Case 1
                    lbl13.Text = gudtラジオボックス項目Data(3).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(3).mstrchkNm1
                Case 2
                    lbl13.Text = gudtラジオボックス項目Data(3).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(3).mstrchkNm2
                Case 3
                    lbl13.Text = gudtラジオボックス項目Data(3).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(3).mstrchkNm3
                Case 4
                    lbl13.Text = gudtラジオボックス項目Data(3).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(3).mstrchkNm4
                Case 5
                    lbl13.Text = gudtラジオボックス項目Data(3).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(3).mstrchkNm5
                Case 6
                    lbl13.Text = gudtラジオボックス項目Data(3).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(3).mstrchkNm6
                Case 7
                    lbl13.Text = gudtラジオボックス項目Data(3).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(3).mstrchkNm7
                Case 8
                    lbl13.Text = gudtラジオボックス項目Data(3).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(3).mstrchkNm8

            End Select
        End If

        'ヘッダー設定
        lblH01.Text = gudt帳票ヘッダー項目Data(1).mstrHeaderNm1
        ' Heading text comes from entry 1 of gudt帳票ヘッダー項目Data, Nm1 to Nm12 in turn; the lblH names
        ' match the member numbers, not their order in the layout.
        lblH02.Text = gudt帳票ヘッダー項目Data(1).mstrHeaderNm2
        lblH03.Text = gudt帳票ヘッダー項目Data(1).mstrHeaderNm3
        lblH04.Text = gudt帳票ヘッダー項目Data(1).mstrHeaderNm4
        lblH05.Text = gudt帳票ヘッダー項目Data(1).mstrHeaderNm5
        lblH06.Text = gudt帳票ヘッダー項目Data(1).mstrHeaderNm6
        lblH07.Text = gudt帳票ヘッダー項目Data(1).mstrHeaderNm7
        lblH08.Text = gudt帳票ヘッダー項目Data(1).mstrHeaderNm8
        lblH09.Text = gudt帳票ヘッダー項目Data(1).mstrHeaderNm9
        lblH10.Text = gudt帳票ヘッダー項目Data(1).mstrHeaderNm10
        lblH11.Text = gudt帳票ヘッダー項目Data(1).mstrHeaderNm11
        lblH12.Text = gudt帳票ヘッダー項目Data(1).mstrHeaderNm12

        ' Entry 2 supplies the footer captions: Nm1 for the day footer and Nm2 for the month
        ' footer.
        lblH101.Text = gudt帳票ヘッダー項目Data(2).mstrHeaderNm1    '合計
        lblH201.Text = gudt帳票ヘッダー項目Data(2).mstrHeaderNm2    '合計
    End Sub


    ''' <summary>
    ''' Defines the five-column shape of the condition table on the empty DataTable it receives. The
    ''' table is modified in place, so ByRef is not needed for the caller to see the columns.
    ''' </summary>
    Private Sub subdtbTilet_New_Set(ByRef dtbtitle As DataTable)
        ' Clear removes rows only; the columns would be added again if this were called twice on
        ' the same table, which would fail on duplicate names.
        dtbtitle.Clear()

        ' POSY is typed Int32 so the DataView sorts it numerically; as a string, 10 would sort
        ' before 9.
        dtbtitle.Columns.Add("NAME", Type.GetType("System.String"))
        dtbtitle.Columns.Add("POSY", Type.GetType("System.Int32"))
        dtbtitle.Columns.Add("FROM", Type.GetType("System.String"))
        ' The column is named "To", while the other methods use "TO"; the DataTable looks up
        ' column names case-insensitively when no other column differs only by case, so both
        ' spellings reach this column.
        dtbtitle.Columns.Add("To", Type.GetType("System.String"))
        dtbtitle.Columns.Add("TOFLAG", Type.GetType("System.Int32"))

        ' Defaults let rows that skip TO or TOFLAG still read safely: CStr gives "" and CInt gives
        ' 0, and a TOFLAG of 0 leaves the range labels alone.
        dtbtitle.Columns("NAME").DefaultValue = ""
        dtbtitle.Columns("POSY").DefaultValue = 0
        dtbtitle.Columns("FROM").DefaultValue = ""
        dtbtitle.Columns("To").DefaultValue = ""
        dtbtitle.Columns("TOFLAG").DefaultValue = 0
    End Sub


    ''' <summary>
    ''' Walks the 23 condition items on the print-range form and appends one row per active
    ''' condition, carrying its label, position and From/To text. intJ is raised once per appended
    ''' row, so it ends as the last row index for the caller.
    ''' </summary>
    Private Sub Sub検索条件格納(ByRef dtbTitle As DataTable, ByRef intJ As Integer)

        Dim drwNewRow As DataRow
        ' Typed as the form's inner type and reassigned from gFrmプリント範囲 each pass, so every branch
        ' reads the same form instance through either name.
        Dim mfrmFrom As Frmプリント範囲.mFrmプリント範囲

        ' This loop variable shadows the class field i, so walking the conditions does not disturb
        ' the colour-parity counter used by Detail_Format.
        For i As Integer = 1 To 23
            mfrmFrom = gFrmプリント範囲
            Select Case i

                Case 1      '店舗
                    ' The store condition is added when its flag is 1 or whenever gintIni処理店舗
                    ' differs from 99999. Because the next If is separate, a flag of 10 or 11
                    ' combined with a value other than 99999 adds two rows for this item.
                    If mfrmFrom.gudt項目Data(i).mintFlag = 1 Or gintIni処理店舗 <> 99999 Then
                        intJ = intJ + 1
                        drwNewRow = dtbTitle.NewRow()
                        drwNewRow("POSY") = mfrmFrom.gudt項目Data(i).mintPosY
                        drwNewRow("NAME") = Replace(mfrmFrom.gudt項目Data(i).mstrName, "*", "")
                        drwNewRow("FROM") = gFrmプリント範囲.txt店舗From.Text
                        ' TO and TOFLAG are filled only when gintIni処理店舗 is 99999; otherwise they
                        ' keep the defaults "" and 0, and the header shows a single From value
                        ' with no range.
                        If gintIni処理店舗 = 99999 Then
                            drwNewRow("TO") = gFrmプリント範囲.txt店舗To.Text
                            drwNewRow("TOFLAG") = mfrmFrom.gudt項目Data(i).mintToTxtFlag
                        End If
                        dtbTitle.Rows.Add(drwNewRow)
                    End If
                    ' Flags 10 and 11 mark a free selection: instead of field text, the row
                    ' carries the literal 自由選択 with an empty TO and TOFLAG 0, so no range labels
                    ' appear.
                    If mfrmFrom.gudt項目Data(i).mintFlag = 10 Or mfrmFrom.gudt項目Data(i).mintFlag = 11 Then
                        intJ = intJ + 1
                        drwNewRow = dtbTitle.NewRow()
                        drwNewRow("POSY") = mfrmFrom.gudt項目Data(i).mintPosY
                        drwNewRow("NAME") = Replace(mfrmFrom.gudt項目Data(i).mstrName, "*", "")
                        drwNewRow("FROM") = "自由選択"
                        drwNewRow("TO") = ""
                        drwNewRow("TOFLAG") = 0
                        dtbTitle.Rows.Add(drwNewRow)
                    End If

                ' The year-month condition is controlled by the visibility of its label on the
                ' form, not by the item flag, so it appears whenever that label is shown.
                Case 2      '年月度
                    If gFrmプリント範囲.lbl年月.Visible = True Then
                        intJ = intJ + 1
                        drwNewRow = dtbTitle.NewRow()
                        drwNewRow("POSY") = mfrmFrom.gudt項目Data(i).mintPosY
                        drwNewRow("NAME") = Replace(mfrmFrom.gudt項目Data(i).mstrName, "*", "")
                        drwNewRow("FROM") = gFrmプリント範囲.txt年月From.Text
                        drwNewRow("TO") = gFrmプリント範囲.txt年月To.Text
                        drwNewRow("TOFLAG") = mfrmFrom.gudt項目Data(i).mintToTxtFlag
                        dtbTitle.Rows.Add(drwNewRow)
                    End If

                ' The date condition always takes From, but TO and the range flag only when the To
                ' box is visible; with it hidden, TOFLAG stays 0 and only the From date prints.
                Case 3      '日付
                    If mfrmFrom.gudt項目Data(i).mintFlag = 1 Then
                        intJ = intJ + 1
                        drwNewRow = dtbTitle.NewRow()
                        drwNewRow("POSY") = mfrmFrom.gudt項目Data(i).mintPosY
                        drwNewRow("NAME") = Replace(mfrmFrom.gudt項目Data(i).mstrName, "*", "")
                        drwNewRow("FROM") = gFrmプリント範囲.txt日付From.Text
                        If gFrmプリント範囲.txt日付To.Visible = True Then
                            drwNewRow("TO") = gFrmプリント範囲.txt日付To.Text
                            drwNewRow("TOFLAG") = mfrmFrom.gudt項目Data(i).mintToTxtFlag
                        End If
                        dtbTitle.Rows.Add(drwNewRow)
                    End If

                ' Items 4, 5, 9 to 18 and 20 to 23 add at most one row, and only when their flag
                ' is exactly 1; any other flag value, including 10 and 11, adds nothing for them.
                Case 4      '大分類
                    If mfrmFrom.gudt項目Data(i).mintFlag = 1 Then
                        intJ = intJ + 1
                        drwNewRow = dtbTitle.NewRow()
                        drwNewRow("POSY") = mfrmFrom.gudt項目Data(i).mintPosY
                        drwNewRow("NAME") = Replace(mfrmFrom.gudt項目Data(i).mstrName, "*", "")
                        drwNewRow("FROM") = gFrmプリント範囲.txt大分類From.Text
                        drwNewRow("TO") = gFrmプリント範囲.txt大分類To.Text
                        drwNewRow("TOFLAG") = mfrmFrom.gudt項目Data(i).mintToTxtFlag
                        dtbTitle.Rows.Add(drwNewRow)
                    End If

                Case 5                      '分類
                    If mfrmFrom.gudt項目Data(i).mintFlag = 1 Then
                        intJ = intJ + 1
                        drwNewRow = dtbTitle.NewRow()
                        drwNewRow("POSY") = mfrmFrom.gudt項目Data(i).mintPosY
                        drwNewRow("NAME") = Replace(mfrmFrom.gudt項目Data(i).mstrName, "*", "")
                        drwNewRow("FROM") = gFrmプリント範囲.txt分類From.Text
                        drwNewRow("TO") = gFrmプリント範囲.txt分類To.Text
                        drwNewRow("TOFLAG") = mfrmFrom.gudt項目Data(i).mintToTxtFlag
                        dtbTitle.Rows.Add(drwNewRow)
                    End If

                Case 6      '部門

                    ' For the department, unlike the store, the flag-1 row and the free-selection
                    ' row exclude each other, since one flag cannot equal 1 and 10 or 11 at once.
                    If mfrmFrom.gudt項目Data(i).mintFlag = 1 Then
                        intJ = intJ + 1
                        drwNewRow = dtbTitle.NewRow()
                        drwNewRow("POSY") = mfrmFrom.gudt項目Data(i).mintPosY
                        drwNewRow("NAME") = Replace(mfrmFrom.gudt項目Data(i).mstrName, "*", "")
                        drwNewRow("FROM") = gFrmプリント範囲.txt部門From.Text
                        drwNewRow("TO") = gFrmプリント範囲.txt部門To.Text
                        drwNewRow("TOFLAG") = mfrmFrom.gudt項目Data(i).mintToTxtFlag
                        dtbTitle.Rows.Add(drwNewRow)
                    End If
                    If mfrmFrom.gudt項目Data(i).mintFlag = 10 Or mfrmFrom.gudt項目Data(i).mintFlag = 11 Then
                        intJ = intJ + 1
                        drwNewRow = dtbTitle.NewRow()
                        drwNewRow("POSY") = mfrmFrom.gudt項目Data(i).mintPosY
                        drwNewRow("NAME") = Replace(mfrmFrom.gudt項目Data(i).mstrName, "*", "")
                        drwNewRow("FROM") = "自由選択"
                        drwNewRow("TO") = ""
                        drwNewRow("TOFLAG") = 0
                        dtbTitle.Rows.Add(drwNewRow)
                    End If

                ' The supplier item follows the department pattern: a range row for flag 1, or a
                ' free-selection row for flag 10 or 11.
                Case 7              '仕入先
                    If mfrmFrom.gudt項目Data(i).mintFlag = 1 Then
                        intJ = intJ + 1
                        drwNewRow = dtbTitle.NewRow()
                        drwNewRow("POSY") = mfrmFrom.gudt項目Data(i).mintPosY
                        drwNewRow("NAME") = Replace(mfrmFrom.gudt項目Data(i).mstrName, "*", "")
                        drwNewRow("FROM") = gFrmプリント範囲.txt仕入先From.Text
                        drwNewRow("TO") = gFrmプリント範囲.txt仕入先To.Text
                        drwNewRow("TOFLAG") = mfrmFrom.gudt項目Data(i).mintToTxtFlag
                        dtbTitle.Rows.Add(drwNewRow)
                    End If
                    If mfrmFrom.gudt項目Data(i).mintFlag = 10 Or mfrmFrom.gudt項目Data(i).mintFlag = 11 Then
                        intJ = intJ + 1
                        drwNewRow = dtbTitle.NewRow()
                        drwNewRow("POSY") = mfrmFrom.gudt項目Data(i).mintPosY
                        drwNewRow("NAME") = Replace(mfrmFrom.gudt項目Data(i).mstrName, "*", "")
                        drwNewRow("FROM") = "自由選択"
                        drwNewRow("TO") = ""
                        drwNewRow("TOFLAG") = 0
                        dtbTitle.Rows.Add(drwNewRow)
                    End If

                ' The maker item follows the same two-branch pattern as the supplier.
                Case 8              'メーカー
                    If mfrmFrom.gudt項目Data(i).mintFlag = 1 Then
                        intJ = intJ + 1
                        drwNewRow = dtbTitle.NewRow()
                        drwNewRow("POSY") = mfrmFrom.gudt項目Data(i).mintPosY
                        drwNewRow("NAME") = Replace(mfrmFrom.gudt項目Data(i).mstrName, "*", "")
                        drwNewRow("FROM") = gFrmプリント範囲.txtメーカーFrom.Text
                        drwNewRow("TO") = gFrmプリント範囲.txtメーカーTo.Text
                        drwNewRow("TOFLAG") = mfrmFrom.gudt項目Data(i).mintToTxtFlag
                        dtbTitle.Rows.Add(drwNewRow)
                    End If
                    If mfrmFrom.gudt項目Data(i).mintFlag = 10 Or mfrmFrom.gudt項目Data(i).mintFlag = 11 Then
                        intJ = intJ + 1
                        drwNewRow = dtbTitle.NewRow()
                        drwNewRow("POSY") = mfrmFrom.gudt項目Data(i).mintPosY
                        drwNewRow("NAME") = Replace(mfrmFrom.gudt項目Data(i).mstrName, "*", "")
                        drwNewRow("FROM") = "自由選択"
                        drwNewRow("TO") = ""
                        drwNewRow("TOFLAG") = 0
                        dtbTitle.Rows.Add(drwNewRow)
                    End If
                ' Product form has no free-selection branch; only flag 1 adds a row.
                Case 9          '商品形態
                    If mfrmFrom.gudt項目Data(i).mintFlag = 1 Then
                        intJ = intJ + 1
                        drwNewRow = dtbTitle.NewRow()
                        drwNewRow("POSY") = mfrmFrom.gudt項目Data(i).mintPosY
                        drwNewRow("NAME") = Replace(mfrmFrom.gudt項目Data(i).mstrName, "*", "")
                        drwNewRow("FROM") = gFrmプリント範囲.txt商品From.Text
                        drwNewRow("TO") = gFrmプリント範囲.txt商品To.Text
                        drwNewRow("TOFLAG") = mfrmFrom.gudt項目Data(i).mintToTxtFlag
                        dtbTitle.Rows.Add(drwNewRow)
                    End If

                Case 10              '得意先
                    If mfrmFrom.gudt項目Data(i).mintFlag = 1 Then
                        intJ = intJ + 1
                        drwNewRow = dtbTitle.NewRow()
                        drwNewRow("POSY") = mfrmFrom.gudt項目Data(i).mintPosY
                        drwNewRow("NAME") = Replace(mfrmFrom.gudt項目Data(i).mstrName, "*", "")
                        drwNewRow("FROM") = gFrmプリント範囲.txt得意先From.Text
                        drwNewRow("TO") = gFrmプリント範囲.txt得意先To.Text
                        drwNewRow("TOFLAG") = mfrmFrom.gudt項目Data(i).mintToTxtFlag
                        dtbTitle.Rows.Add(drwNewRow)
                    End If

                Case 11              '担当者
                    If mfrmFrom.gudt項目Data(i).mintFlag = 1 Then
                        intJ = intJ + 1
                        drwNewRow = dtbTitle.NewRow()
                        drwNewRow("POSY") = mfrmFrom.gudt項目Data(i).mintPosY
                        drwNewRow("NAME") = Replace(mfrmFrom.gudt項目Data(i).mstrName, "*", "")
                        drwNewRow("FROM") = gFrmプリント範囲.txt担当者From.Text
                        drwNewRow("TO") = gFrmプリント範囲.txt担当者To.Text
                        drwNewRow("TOFLAG") = mfrmFrom.gudt項目Data(i).mintToTxtFlag
                        dtbTitle.Rows.Add(drwNewRow)
                    End If

                Case 12              'クラス
                    If mfrmFrom.gudt項目Data(i).mintFlag = 1 Then
                        intJ = intJ + 1
                        drwNewRow = dtbTitle.NewRow()
                        drwNewRow("POSY") = mfrmFrom.gudt項目Data(i).mintPosY
                        drwNewRow("NAME") = Replace(mfrmFrom.gudt項目Data(i).mstrName, "*", "")
                        drwNewRow("FROM") = gFrmプリント範囲.txtクラスFrom.Text
                        drwNewRow("TO") = gFrmプリント範囲.txtクラスTo.Text
                        drwNewRow("TOFLAG") = mfrmFrom.gudt項目Data(i).mintToTxtFlag
                        dtbTitle.Rows.Add(drwNewRow)
                    End If

                Case 13              '委託
                    If mfrmFrom.gudt項目Data(i).mintFlag = 1 Then
                        intJ = intJ + 1
                        drwNewRow = dtbTitle.NewRow()
                        drwNewRow("POSY") = mfrmFrom.gudt項目Data(i).mintPosY
                        drwNewRow("NAME") = Replace(mfrmFrom.gudt項目Data(i).mstrName, "*", "")
                        drwNewRow("FROM") = gFrmプリント範囲.txt委託From.Text
                        drwNewRow("TO") = gFrmプリント範囲.txt委託To.Text
                        drwNewRow("TOFLAG") = mfrmFrom.gudt項目Data(i).mintToTxtFlag
                        dtbTitle.Rows.Add(drwNewRow)
                    End If

                Case 14                 'レポート
                    If mfrmFrom.gudt項目Data(i).mintFlag = 1 Then
                        intJ = intJ + 1
                        drwNewRow = dtbTitle.NewRow()
                        drwNewRow("POSY") = mfrmFrom.gudt項目Data(i).mintPosY
                        drwNewRow("NAME") = Replace(mfrmFrom.gudt項目Data(i).mstrName, "*", "")
                        drwNewRow("FROM") = gFrmプリント範囲.txtレポートFrom.Text
                        drwNewRow("TO") = gFrmプリント範囲.txtレポートTo.Text
                        drwNewRow("TOFLAG") = mfrmFrom.gudt項目Data(i).mintToTxtFlag
                        dtbTitle.Rows.Add(drwNewRow)
                    End If

                Case 15                 'レジ
                    If mfrmFrom.gudt項目Data(i).mintFlag = 1 Then
                        intJ = intJ + 1
                        drwNewRow = dtbTitle.NewRow()
                        drwNewRow("POSY") = mfrmFrom.gudt項目Data(i).mintPosY
                        drwNewRow("NAME") = Replace(mfrmFrom.gudt項目Data(i).mstrName, "*", "")
                        drwNewRow("FROM") = gFrmプリント範囲.txtレジFrom.Text
                        drwNewRow("TO") = gFrmプリント範囲.txtレジTo.Text
                        drwNewRow("TOFLAG") = mfrmFrom.gudt項目Data(i).mintToTxtFlag
                        dtbTitle.Rows.Add(drwNewRow)
                    End If

                ' The To box is written as txt品番to; VB identifiers ignore case, so it is the same
                ' control as txt品番To.
                Case 16                'In品番
                    If mfrmFrom.gudt項目Data(i).mintFlag = 1 Then
                        intJ = intJ + 1
                        drwNewRow = dtbTitle.NewRow()
                        drwNewRow("POSY") = mfrmFrom.gudt項目Data(i).mintPosY
                        drwNewRow("NAME") = Replace(mfrmFrom.gudt項目Data(i).mstrName, "*", "")
                        drwNewRow("FROM") = gFrmプリント範囲.txt品番From.Text
                        drwNewRow("TO") = gFrmプリント範囲.txt品番to.Text
                        drwNewRow("TOFLAG") = mfrmFrom.gudt項目Data(i).mintToTxtFlag
                        dtbTitle.Rows.Add(drwNewRow)
                    End If

                Case 17             '色
                    If mfrmFrom.gudt項目Data(i).mintFlag = 1 Then
                        intJ = intJ + 1
                        drwNewRow = dtbTitle.NewRow()
                        drwNewRow("POSY") = mfrmFrom.gudt項目Data(i).mintPosY
                        drwNewRow("NAME") = Replace(mfrmFrom.gudt項目Data(i).mstrName, "*", "")
                        drwNewRow("FROM") = gFrmプリント範囲.txtカラーFrom.Text
                        drwNewRow("TO") = gFrmプリント範囲.txtカラーTo.Text
                        drwNewRow("TOFLAG") = mfrmFrom.gudt項目Data(i).mintToTxtFlag
                        dtbTitle.Rows.Add(drwNewRow)
                    End If
                Case 18             'サイズ
                    If mfrmFrom.gudt項目Data(i).mintFlag = 1 Then
                        intJ = intJ + 1
                        drwNewRow = dtbTitle.NewRow()
                        drwNewRow("POSY") = mfrmFrom.gudt項目Data(i).mintPosY
                        drwNewRow("NAME") = Replace(mfrmFrom.gudt項目Data(i).mstrName, "*", "")
                        drwNewRow("FROM") = gFrmプリント範囲.txtサイズFrom.Text
                        drwNewRow("TO") = gFrmプリント範囲.txtサイズTo.Text
                        drwNewRow("TOFLAG") = mfrmFrom.gudt項目Data(i).mintToTxtFlag
                        dtbTitle.Rows.Add(drwNewRow)
                    End If

                ' The season item is the last one with a free-selection branch, alongside store,
                ' department, supplier and maker.
                Case 19            '季節
                    If mfrmFrom.gudt項目Data(i).mintFlag = 1 Then
                        intJ = intJ + 1
                        drwNewRow = dtbTitle.NewRow()
                        drwNewRow("POSY") = mfrmFrom.gudt項目Data(i).mintPosY
                        drwNewRow("NAME") = Replace(mfrmFrom.gudt項目Data(i).mstrName, "*", "")
                        drwNewRow("FROM") = gFrmプリント範囲.txt季節From.Text
                        drwNewRow("TO") = gFrmプリント範囲.txt季節To.Text
                        drwNewRow("TOFLAG") = mfrmFrom.gudt項目Data(i).mintToTxtFlag
                        dtbTitle.Rows.Add(drwNewRow)
                    End If
                    If mfrmFrom.gudt項目Data(i).mintFlag = 10 Or mfrmFrom.gudt項目Data(i).mintFlag = 11 Then
                        intJ = intJ + 1
                        drwNewRow = dtbTitle.NewRow()
                        drwNewRow("POSY") = mfrmFrom.gudt項目Data(i).mintPosY
                        drwNewRow("NAME") = Replace(mfrmFrom.gudt項目Data(i).mstrName, "*", "")
                        drwNewRow("FROM") = "自由選択"
                        drwNewRow("TO") = ""
                        drwNewRow("TOFLAG") = 0
                        dtbTitle.Rows.Add(drwNewRow)
                    End If

                ' Items 20 to 23 are four separate date ranges, each from its own pair of From and
                ' To boxes on the form.
                Case 20            '年月日
                    If mfrmFrom.gudt項目Data(i).mintFlag = 1 Then
                        intJ = intJ + 1
                        drwNewRow = dtbTitle.NewRow()
                        drwNewRow("POSY") = mfrmFrom.gudt項目Data(i).mintPosY
                        drwNewRow("NAME") = Replace(mfrmFrom.gudt項目Data(i).mstrName, "*", "")
                        drwNewRow("FROM") = gFrmプリント範囲.txt年月日From.Text
                        drwNewRow("TO") = gFrmプリント範囲.txt年月日To.Text
                        drwNewRow("TOFLAG") = mfrmFrom.gudt項目Data(i).mintToTxtFlag
                        dtbTitle.Rows.Add(drwNewRow)
                    End If
                Case 21            '年月日２
                    If mfrmFrom.gudt項目Data(i).mintFlag = 1 Then
                        intJ = intJ + 1
                        drwNewRow = dtbTitle.NewRow()
                        drwNewRow("POSY") = mfrmFrom.gudt項目Data(i).mintPosY
                        drwNewRow("NAME") = Replace(mfrmFrom.gudt項目Data(i).mstrName, "*", "")
                        drwNewRow("FROM") = gFrmプリント範囲.txt年月日２From.Text
                        drwNewRow("TO") = gFrmプリント範囲.txt年月日２To.Text
                        drwNewRow("TOFLAG") = mfrmFrom.gudt項目Data(i).mintToTxtFlag
                        dtbTitle.Rows.Add(drwNewRow)
                    End If
                Case 22            '年月日3
                    If mfrmFrom.gudt項目Data(i).mintFlag = 1 Then
                        intJ = intJ + 1
                        drwNewRow = dtbTitle.NewRow()
                        drwNewRow("POSY") = mfrmFrom.gudt項目Data(i).mintPosY
                        drwNewRow("NAME") = Replace(mfrmFrom.gudt項目Data(i).mstrName, "*", "")
                        drwNewRow("FROM") = gFrmプリント範囲.txt年月日３From.Text
                        drwNewRow("TO") = gFrmプリント範囲.txt年月日３To.Text
                        drwNewRow("TOFLAG") = mfrmFrom.gudt項目Data(i).mintToTxtFlag
                        dtbTitle.Rows.Add(drwNewRow)
                    End If
                Case 23            '年月日4
                    If mfrmFrom.gudt項目Data(i).mintFlag = 1 Then
                        intJ = intJ + 1
                        drwNewRow = dtbTitle.NewRow()
                        drwNewRow("POSY") = mfrmFrom.gudt項目Data(i).mintPosY
                        drwNewRow("NAME") = Replace(mfrmFrom.gudt項目Data(i).mstrName, "*", "")
                        drwNewRow("FROM") = gFrmプリント範囲.txt年月日４From.Text
                        drwNewRow("TO") = gFrmプリント範囲.txt年月日４To.Text
                        drwNewRow("TOFLAG") = mfrmFrom.gudt項目Data(i).mintToTxtFlag
                        dtbTitle.Rows.Add(drwNewRow)
                    End If

            End Select

        Next
    End Sub

    ''' <summary>
    ''' Writes the sorted condition rows into fixed label slots: row 0 goes to lbl1, row 1 to lbl2,
    ''' and so on up to row 9 in lbl10. intmax must be the last valid row index, which the -1 start
    ''' in the caller guarantees.
    ''' </summary>
    Private Sub Sub検索条件設定(ByVal dtbTitle As DataTable, ByVal intmax As Integer)

        Dim dtrow As DataRow

        ' With intmax = 2, only slots 1 to 3 are filled and the rest keep their layout state; with
        ' more than ten rows, indices from 10 up match no Case and those conditions are not
        ' printed.
        For intK As Integer = 0 To intmax
            dtrow = dtbTitle.Rows(intK)
            Select Case intK

                Case 0
                    ' Only a TOFLAG of exactly 1 reveals the Kara and To labels; 0, the default
                    ' for free selections and single-value conditions, leaves them as they were.
                    If CInt(dtrow("TOFLAG")) = 1 Then
                        lbl1Kara.Visible = True
                        lbl1To.Visible = True
                        lbl1To.Text = CStr(dtrow("TO"))
                    End If
                    ' The name and From labels are shown for every stored row, so each condition
                    ' prints at least its label and starting value.
                    lbl1.Visible = True
                    lbl1From.Visible = True
                    lbl1.Text = CStr(dtrow("NAME"))
                    lbl1From.Text = CStr(dtrow("FROM"))
                Case 1
                    If CInt(dtrow("TOFLAG")) = 1 Then
                        lbl2Kara.Visible = True
                        lbl2To.Visible = True
                        lbl2To.Text = CStr(dtrow("TO"))
                    End If
                    lbl2.Visible = True
                    lbl2From.Visible = True
                    lbl2.Text = CStr(dtrow("NAME"))
                    lbl2From.Text = CStr(dtrow("FROM"))
                Case 2
                    If CInt(dtrow("TOFLAG")) = 1 Then
                        lbl3Kara.Visible = True
                        lbl3To.Visible = True
                        lbl3To.Text = CStr(dtrow("TO"))
                    End If
                    lbl3.Visible = True
                    lbl3From.Visible = True
                    lbl3.Text = CStr(dtrow("NAME"))
                    lbl3From.Text = CStr(dtrow("FROM"))
                Case 3
                    If CInt(dtrow("TOFLAG")) = 1 Then
                        lbl4Kara.Visible = True
                        lbl4To.Visible = True
                        lbl4To.Text = CStr(dtrow("TO"))
                    End If
                    lbl4.Visible = True
                    lbl4From.Visible = True
                    lbl4.Text = CStr(dtrow("NAME"))
                    lbl4From.Text = CStr(dtrow("FROM"))
                Case 4
                    If CInt(dtrow("TOFLAG")) = 1 Then
                        lbl5Kara.Visible = True
                        lbl5To.Visible = True
                        lbl5To.Text = CStr(dtrow("TO"))
                    End If
                    lbl5.Visible = True
                    lbl5From.Visible = True
                    lbl5.Text = CStr(dtrow("NAME"))
                    lbl5From.Text = CStr(dtrow("FROM"))
                Case 5
                    If CInt(dtrow("TOFLAG")) = 1 Then
                        lbl6Kara.Visible = True
                        lbl6To.Visible = True
                        lbl6To.Text = CStr(dtrow("TO"))
                    End If
                    lbl6.Visible = True
                    lbl6From.Visible = True
                    lbl6.Text = CStr(dtrow("NAME"))
                    lbl6From.Text = CStr(dtrow("FROM"))
                Case 6
                    If CInt(dtrow("TOFLAG")) = 1 Then
                        lbl7Kara.Visible = True
                        lbl7To.Visible = True
                        lbl7To.Text = CStr(dtrow("TO"))
                    End If
                    lbl7.Visible = True
                    lbl7From.Visible = True
                    lbl7.Text = CStr(dtrow("NAME"))
                    lbl7From.Text = CStr(dtrow("FROM"))
                Case 7
                    If CInt(dtrow("TOFLAG")) = 1 Then
                        lbl8Kara.Visible = True
                        lbl8To.Visible = True
                        lbl8To.Text = CStr(dtrow("TO"))
                    End If
                    lbl8.Visible = True
                    lbl8From.Visible = True
                    lbl8.Text = CStr(dtrow("NAME"))
                    lbl8From.Text = CStr(dtrow("FROM"))
                Case 8
                    If CInt(dtrow("TOFLAG")) = 1 Then
                        lbl9Kara.Visible = True
                        lbl9To.Visible = True
                        lbl9To.Text = CStr(dtrow("TO"))
                    End If
                    lbl9.Visible = True
                    lbl9From.Visible = True
                    lbl9.Text = CStr(dtrow("NAME"))
                    lbl9From.Text = CStr(dtrow("FROM"))
                ' Case 9 is the last slot; a tenth condition uses lbl10 and its Kara and To labels
                ' in the same way as the others.
                Case 9
                    If CInt(dtrow("TOFLAG")) = 1 Then
                        lbl10Kara.Visible = True
                        lbl10To.Visible = True
                        lbl10To.Text = CStr(dtrow("TO"))
                    End If
                    lbl10.Visible = True
                    lbl10From.Visible = True
                    lbl10.Text = CStr(dtrow("NAME"))
                    lbl10From.Text = CStr(dtrow("FROM"))

            End Select
        Next intK


    End Sub


End Class
