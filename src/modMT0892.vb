''' <summary>
''' MT0892 プログラムの共通変数。帳票 RptMT0892_Out はここから明細と印字条件を読む。
''' </summary>
Public Module modMT0892

    ''' <summary>ラジオボックス項目（グループ名と選択肢 1～8 の名称）</summary>
    Public Structure udtラジオボックス項目Data
        Dim mintFlag As Integer
        Dim mstrGbxNm As String
        Dim mstrchkNm1 As String
        Dim mstrchkNm2 As String
        Dim mstrchkNm3 As String
        Dim mstrchkNm4 As String
        Dim mstrchkNm5 As String
        Dim mstrchkNm6 As String
        Dim mstrchkNm7 As String
        Dim mstrchkNm8 As String
    End Structure

    ''' <summary>帳票ヘッダー項目（(1) 列見出し、(2) 合計見出し）</summary>
    Public Structure udt帳票ヘッダー項目Data
        Dim mstrHeaderNm1 As String
        Dim mstrHeaderNm2 As String
        Dim mstrHeaderNm3 As String
        Dim mstrHeaderNm4 As String
        Dim mstrHeaderNm5 As String
        Dim mstrHeaderNm6 As String
        Dim mstrHeaderNm7 As String
        Dim mstrHeaderNm8 As String
        Dim mstrHeaderNm9 As String
        Dim mstrHeaderNm10 As String
        Dim mstrHeaderNm11 As String
        Dim mstrHeaderNm12 As String
    End Structure

    ''' <summary>
    ''' Filled by sub明細読込 with String columns named by the CSV header line.
    ''' </summary>
    Public gdtbMain As DataTable
    ''' <summary>
    ''' The tests show that 0 keeps txtPage and Label5 in the page header, while 1 hides them and
    ''' shows txtTotalPage instead.
    ''' </summary>
    Public gintIniTotalPage As Integer
    Public gintIni処理店舗 As Integer
    ''' <summary>
    ''' Values 1 and 2 select the first or second choice name of the matching gudtラジオボックス項目Data
    ''' entry. The tests show that 9 leaves the layout text unchanged.
    ''' </summary>
    Public gintRbn1_Type As Integer
    Public gintRbn2_Type As Integer
    Public gintRbn3_Type As Integer
    Public gstrPGMID As String
    Public gstrVER As String
    Public gHeaderTitle As String
    Public gobjCommDB As clsCommDB
    Public gcntFP As cntFP
    Public gFrmプリント範囲 As Frmプリント範囲.mFrmプリント範囲
    ''' <summary>
    ''' Indexes 1 to 3 are used, paired with gintRbn1_Type to gintRbn3_Type.
    ''' </summary>
    Public gudtラジオボックス項目Data(3) As udtラジオボックス項目Data
    Public gudt帳票ヘッダー項目Data(2) As udt帳票ヘッダー項目Data

End Module
