' Moves a ProgressBar to a target value by first setting one past the target and then stepping
' back, for the reason given in the note below. Only forward moves take this detour.
Imports System.Windows.Forms

'--------- 2012.01 -------------------------------------------------------------
'   プログレスバーが前の処理で値のセットに失敗するのは
'   プログレスバーの値の変化処理が非同期的に行われることに起因する。
'   したがって、(maxを越える値を事前にセットすれば解決できるというものでもない)
'
'       pb.Value = val + 1
'       pb.Value = val
'
'　 すなわち、書き込み直後に読み込むと、失敗する（前の書式設定が反映されない）
'     、事象が発生する場合がある。
'
'　 ゆえに、コードのように、一旦MaximumをValue+1まで増やす方法を取るべきである。
'-------------------------------------------------------------------------------

Module ModuleProgressBar
    Public Sub SetProgressBarValue(ByVal pb As ProgressBar, ByVal val As Integer)
        If pb.Value < val Then
            If val < pb.Maximum Then
                pb.Value = val + 1
                pb.Value = val
            Else
                ' At or beyond Maximum, val + 1 would be out of range, so Maximum is raised by one
                ' and then restored. For example, with Maximum 100 and val 100, it sets 101, then
                ' 100, then Maximum returns to 100.
                pb.Maximum += 1
                pb.Value = val + 1
                pb.Value = val
                pb.Maximum -= 1
            End If

        Else
            ' Equal or smaller targets are assigned directly.
            pb.Value = val
        End If
    End Sub
End Module
