''' <summary>
''' 進捗表示。mcntFPintPbar(0) が最大値、(1) が現在位置で、cntsubFP_Disp で小さなウィンドウの
''' ProgressBar をその位置に動かす。
''' </summary>
Public Class cntFP
    Inherits Form

    Public mcntFPintPbar(1) As Integer
    Private pbr As New ProgressBar With {.Dock = DockStyle.Fill}

    Public Sub New()
        Me.Size = New Size(300, 60)
        Me.Controls.Add(pbr)
    End Sub

    ''' <summary>
    ''' Maximum is set before Value because ProgressBar throws when Value exceeds Maximum. The test
    ''' expects {3, 3} after three rows.
    ''' </summary>
    Public Sub cntsubFP_Disp(ByVal intMode As Integer)
        pbr.Maximum = mcntFPintPbar(0)
        pbr.Value = mcntFPintPbar(1)
        Me.Show()
        Me.Refresh()
    End Sub
End Class
