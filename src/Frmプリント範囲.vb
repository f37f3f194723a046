Namespace Frmプリント範囲

    ''' <summary>
    ''' 印刷範囲指定画面。項目 1～23 の設定と各項目の From/To 入力欄を持ち、帳票はここから検索条件を読む。
    ''' 入力欄は画面に配置しないので、Visible はそれぞれの設定値を返す。
    ''' </summary>
    Public Class mFrmプリント範囲
        Inherits Form

        ''' <summary>項目の設定（フラグ、縦位置、名称、To 表示フラグ）</summary>
        Public Structure udt項目Data
            ''' <summary>
            ''' In the tests, flag 1 prints a From ～ To range, and flag 10 or 11 prints 自由選択 with no
            ''' ～.
            ''' </summary>
            Dim mintFlag As Integer
            Dim mintPosY As Integer
            Dim mstrName As String
            ''' <summary>
            ''' The tests show that with 0 only the From value prints, with no ～ and no To.
            ''' </summary>
            Dim mintToTxtFlag As Integer
        End Structure

        ''' <summary>
        ''' Sized 24 so items are indexed 1 to 23 directly. An entry that is never set keeps flag 0,
        ''' position 0 and a Nothing name.
        ''' </summary>
        Public gudt項目Data(23) As udt項目Data
        Public lbl年月 As New Label
        ''' <summary>
        ''' Item n of gudt項目Data pairs with the nth From/To pair declared here, as the callers show:
        ''' 1 店舗, 3 日付 for 支払予定日, 5 分類, 6 部門, 7 仕入先.
        ''' </summary>
        Public txt店舗From As New TextBox
        Public txt店舗To As New TextBox
        Public txt年月From As New TextBox
        Public txt年月To As New TextBox
        Public txt日付From As New TextBox
        ''' <summary>
        ''' A test sets Visible to False on this box, and the header line then drops the ～ and the
        ''' To value.
        ''' </summary>
        Public txt日付To As New TextBox
        Public txt大分類From As New TextBox
        Public txt大分類To As New TextBox
        Public txt分類From As New TextBox
        Public txt分類To As New TextBox
        Public txt部門From As New TextBox
        Public txt部門To As New TextBox
        Public txt仕入先From As New TextBox
        Public txt仕入先To As New TextBox
        Public txtメーカーFrom As New TextBox
        Public txtメーカーTo As New TextBox
        Public txt商品From As New TextBox
        Public txt商品To As New TextBox
        Public txt得意先From As New TextBox
        Public txt得意先To As New TextBox
        Public txt担当者From As New TextBox
        Public txt担当者To As New TextBox
        Public txtクラスFrom As New TextBox
        Public txtクラスTo As New TextBox
        Public txt委託From As New TextBox
        Public txt委託To As New TextBox
        Public txtレポートFrom As New TextBox
        Public txtレポートTo As New TextBox
        Public txtレジFrom As New TextBox
        Public txtレジTo As New TextBox
        Public txt品番From As New TextBox
        Public txt品番To As New TextBox
        Public txtカラーFrom As New TextBox
        Public txtカラーTo As New TextBox
        Public txtサイズFrom As New TextBox
        Public txtサイズTo As New TextBox
        Public txt季節From As New TextBox
        Public txt季節To As New TextBox
        Public txt年月日From As New TextBox
        Public txt年月日To As New TextBox
        Public txt年月日２From As New TextBox
        Public txt年月日２To As New TextBox
        Public txt年月日３From As New TextBox
        Public txt年月日３To As New TextBox
        Public txt年月日４From As New TextBox
        Public txt年月日４To As New TextBox
    End Class

End Namespace
