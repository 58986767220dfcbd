' Shows this form as a modal dialog and hands a result code back to the caller. MeShow resets
' RESULT_KOTEI_CODE to -1, stores the two mode arguments in the ViewMode and OpenMode fields, and
' blocks in ShowDialog until the form closes. The code returned is whatever RESULT_KOTEI_CODE
' holds at that point. The chkSikinKamoku handler ties the CF option and its label to that
' checkbox: both are enabled only while it is checked, and unchecking it forces the BS option on.
Imports VB = Microsoft.VisualBasic
Partial Friend Class frmIpt_Kamoku_Search2
    Inherits System.Windows.Forms.Form

#Region "フォームデザイナで生成されたコード "
	''' <summary>
	''' Controls are declared WithEvents so that handler methods can bind to their events through
	''' Handles clauses.
	''' </summary>
	Private WithEvents _Label1_27 As System.Windows.Forms.Label
	Private WithEvents _Label1_26 As System.Windows.Forms.Label
	Private WithEvents _Label1_25 As System.Windows.Forms.Label
	Private WithEvents _Label1_24 As System.Windows.Forms.Label
	Private WithEvents _lblList_10 As System.Windows.Forms.Label
	Private WithEvents _Label1_17 As System.Windows.Forms.Label
	Private WithEvents _Label1_16 As System.Windows.Forms.Label
	Private WithEvents _Label1_15 As System.Windows.Forms.Label
	Private WithEvents _Label1_14 As System.Windows.Forms.Label
	Private WithEvents _lblList_6 As System.Windows.Forms.Label
	Private WithEvents _lblList_5 As System.Windows.Forms.Label
	Private WithEvents _lblList_4 As System.Windows.Forms.Label
	Private WithEvents _optJigyou_5 As System.Windows.Forms.RadioButton
	Private WithEvents _optJigyou_4 As System.Windows.Forms.RadioButton
	Private WithEvents Command1 As System.Windows.Forms.Button
	Private WithEvents _optJigyou_6 As System.Windows.Forms.RadioButton
	Private WithEvents _optJigyou_3 As System.Windows.Forms.RadioButton
	Private WithEvents _optJigyou_2 As System.Windows.Forms.RadioButton
	Private WithEvents _optJigyou_1 As System.Windows.Forms.RadioButton
	Private WithEvents _optJigyou_0 As System.Windows.Forms.RadioButton
	Private WithEvents _Label3_0 As System.Windows.Forms.Label
	Private WithEvents _Label1_12 As System.Windows.Forms.Label
	Private WithEvents _Label1_11 As System.Windows.Forms.Label
	Private WithEvents _Label1_10 As System.Windows.Forms.Label
	Private WithEvents _Label1_3 As System.Windows.Forms.Label
	Private WithEvents _Label1_2 As System.Windows.Forms.Label
	Private WithEvents _Label1_1 As System.Windows.Forms.Label
	Private WithEvents _Label1_0 As System.Windows.Forms.Label
	Private WithEvents _lblList_0 As System.Windows.Forms.Label
	Private WithEvents _lblList_1 As System.Windows.Forms.Label
	Private WithEvents _lblList_2 As System.Windows.Forms.Label
	Private WithEvents _lblList_3 As System.Windows.Forms.Label
	Private WithEvents GroupBox3 As System.Windows.Forms.GroupBox
	Private WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Private WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Private WithEvents GroupBox6 As System.Windows.Forms.GroupBox
	Private WithEvents GroupBox5 As System.Windows.Forms.GroupBox
	Private WithEvents GroupBox4 As System.Windows.Forms.GroupBox
	Private WithEvents Label1 As System.Windows.Forms.Label
#End Region

    ' -- フィールド --


    Public Function MeShow(ByVal OwnerForm As System.Windows.Forms.Form, Optional ByRef Mode As Integer = 0, Optional ByRef Mode_2 As enumOpenMode = 0) As Integer

        ' MeShow returns -1 unless code that runs while the dialog is open assigns another value.
        RESULT_KOTEI_CODE = -1

        ' Both modes are stored before ShowDialog, so the form's load and event code, which run
        ' inside that modal call, can already read them.
        ViewMode = Mode
        OpenMode = Mode_2
        ' This call does not return until the form closes, so the next line always reads the final
        ' value.
        Me.ShowDialog(OwnerForm)

        MeShow = RESULT_KOTEI_CODE

    End Function

    Private Sub chkSikinKamoku_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkSikinKamoku.CheckedChanged
        ' The checkbox's Tag must hold a value that CInt can convert, or this line throws.
        Dim Index As Integer = CInt(CType(eventSender, System.Windows.Forms.CheckBox).Tag)

        Dim EnbFlg As Boolean

        If CType(eventSender, System.Windows.Forms.CheckBox).CheckState = System.Windows.Forms.CheckState.Checked Then
            EnbFlg = True

        Else
            EnbFlg = False
            ' BS is selected whenever the box is unchecked, so the type stays on BS while CF is
            ' disabled below.
            Me.optKamokuType_BS.Checked = True

        End If

        '状態で有効無効の変更
        Me.optKamokuType_CF.Enabled = EnbFlg
        ' The label is enabled and disabled together with the CF option it describes.
        Me.LabelKamokuType1.Enabled = EnbFlg

    End Sub
End Class
