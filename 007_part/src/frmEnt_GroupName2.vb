''' <summary>
''' 集計名別の行名・列名の設定（frmEnt_GroupName の「設定」から開く）。
''' </summary>
Friend Class frmEnt_GroupName2
    Inherits System.Windows.Forms.Form

    '0:勘定科目別 1:摘要詳細
    Public FormMode As Short

    '対象の集計名コード
    Public TargetCode As Integer

End Class
