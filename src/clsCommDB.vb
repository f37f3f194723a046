''' <summary>
''' 共通 DB オブジェクト。帳票は印刷連番だけを読む。
''' </summary>
Public Class clsCommDB
    Public mintPrintSEQ_999 As Integer
End Class
