' Shows a picker of accounts from M_科目 as a two-level tree and copies the chosen account's code
' and name into frmEnt_Bank. On load, DispTreeView queries the root accounts that aggregate into
' 10100 for the current BusinessType. It then runs one query per root for that root's children and
' hangs them underneath. A mouse click on a child stores its text in NodeText, and a click on a
' root clears it. The OK button or a double-click splits NodeText into a four-character code part
' and a name part, which works because SortStr pads every code to four characters.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class frmEnt_BankSub3
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Holds the node most recently added by DispTreeView; it is only written there.
	''' </summary>
	Private ND As System.Windows.Forms.TreeNode
	''' <summary>
	''' Text of the child node last clicked with the mouse, or empty when a root was clicked or
	''' nothing has been clicked yet; comOk_Click acts only when it is not empty.
	''' </summary>
	Private NodeText As String
	''' <summary>
	''' Rebuilds the tree in two passes: root rows first, collecting their 固定コード, then one query per
	''' root for its children. Only these two levels are loaded, and rows whose 科目名 is null or empty
	''' are skipped in both passes.
	''' </summary>
	Private Sub DispTreeView()
		Dim Rs As ADODB.Recordset
		Dim Str As String
		Dim i As Integer
		
		Dim NO_ As Integer
		
		Dim OyaCodeList As New ArrayList
		
		System.Windows.Forms.Cursor.Current = MousePoint_1 'カーソルを砂時計にする
		
		' The tree is hidden while it is refilled and shown again once it is expanded.
		With TreeView1 'TreeView１の初期化
			.Visible = False
			.Nodes.Clear()
		End With
		
		OyaCodeList.Clear()
		
		Dim sql As New System.Text.StringBuilder
		sql.AppendLine("SELECT")
		sql.AppendLine("  固定コード,")
		sql.AppendLine("  科目コード,")
		sql.AppendLine("  表示コード,")
		sql.AppendLine("  種別,")
		sql.AppendLine("  科目名,")
		sql.AppendLine("  借貸区分")
		sql.AppendLine("FROM")
		sql.AppendLine("  M_科目")
		sql.AppendLine("WHERE")
		sql.AppendLine("  集計先コード = " & 10100)
		sql.AppendLine("  AND 事業区分 = " & BusinessType.ToString())
		sql.AppendLine("  AND 固定コード <> " & 10111)
		sql.AppendLine("ORDER BY")
		sql.AppendLine("  表示コード")

		Rs = New ADODB.Recordset
		Rs.Open(sql.ToString, DB, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
		Try
			' Each kept row becomes a root node keyed "Key_" plus its 固定コード, with text such as "
			' 12 name" built by SortStr. The same code goes into OyaCodeList for the second pass.
			Do Until Rs.EOF
				'すでにオブジェクトが存在した場合はスルーする
				'UPGRADE_WARNING: オブジェクト Rs().Value の既定のプロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
				'UPGRADE_WARNING: オブジェクト Rs().Value の既定のプロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
				If Not IsDbNull(Rs.Fields("科目名").Value) AndAlso Rs.Fields("科目名").Value <> "" Then
					'UPGRADE_WARNING: オブジェクト Rs().Value の既定のプロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
					'UPGRADE_WARNING: オブジェクト Rs().Value の既定のプロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
					'UPGRADE_WARNING: オブジェクト Rs().Value の既定のプロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
					Str = SortStr(IIf(IsDbNull(Rs.Fields("科目コード").Value), "", Rs.Fields("科目コード").Value)) & " " & Rs.Fields("科目名").Value
					'UPGRADE_WARNING: オブジェクト Rs().Value の既定のプロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
					ND = TreeView1.Nodes.Add("Key_" & Rs.Fields("固定コード").Value, Str)
					'UPGRADE_WARNING: オブジェクト Rs().Value の既定のプロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
					OyaCodeList.Add(Rs.Fields("固定コード").Value)
				End If
				Rs.MoveNext()
			Loop 
		Finally
			' Closed in Finally so the recordset is released even if adding a node throws.
			Rs.Close()
		End Try
		
		'TreeView に親を追加
		For Each oyaCode As Integer In OyaCodeList
			' Every child row here has 集計先コード equal to this root's 固定コード. The Find below therefore
			' locates the root added in the first pass, and taking element 0 relies on that match
			' existing.
			sql = New System.Text.StringBuilder
			sql.AppendLine("SELECT")
			sql.AppendLine("  固定コード,")
			sql.AppendLine("  科目コード,")
			sql.AppendLine("  表示コード,")
			sql.AppendLine("  科目名,")
			sql.AppendLine("  借貸区分,")
			sql.AppendLine("  集計先コード")
			sql.AppendLine("FROM")
			sql.AppendLine("  M_科目")
			sql.AppendLine("WHERE")
			sql.AppendLine("  集計先コード = " & oyaCode.ToString())
			sql.AppendLine("  AND 事業区分 = " & BusinessType.ToString())
			sql.AppendLine("ORDER BY")
			sql.AppendLine("  表示コード")

			Rs = New ADODB.Recordset
			Rs.Open(sql.ToString(), DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
			Try
				Do Until Rs.EOF
					'UPGRADE_WARNING: オブジェクト Rs().Value の既定のプロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
					'UPGRADE_WARNING: オブジェクト Rs().Value の既定のプロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
					If Not IsDbNull(Rs.Fields("科目名").Value) AndAlso Rs.Fields("科目名").Value <> "" Then
						'UPGRADE_WARNING: オブジェクト Rs().Value の既定のプロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
						'UPGRADE_WARNING: オブジェクト Rs().Value の既定のプロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
						'UPGRADE_WARNING: オブジェクト Rs().Value の既定のプロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
						Str = SortStr(IIf(IsDbNull(Rs.Fields("科目コード").Value), "", Rs.Fields("科目コード").Value)) & " " & Rs.Fields("科目名").Value
						'UPGRADE_WARNING: オブジェクト Rs().Value の既定のプロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
						'UPGRADE_WARNING: オブジェクト Rs().Value の既定のプロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
						ND = TreeView1.Nodes.Find("Key_" & Rs.Fields("集計先コード").Value, True)(0).Nodes.Add("Key_" & Rs.Fields("固定コード").Value, Str)
						
						NO_ = NodeLevel(ND)
						If NO_ >= 7 Then
							NO_ = NO_ - 6
						End If
					End If
					Rs.MoveNext()
				Loop 
			Finally
				Rs.Close()
			End Try
		Next
		With TreeView1
			' Expands only the root nodes so their children are visible at once.
			For i = 0 To TreeView1.Nodes.Count - 1
				TreeView1.Nodes(i).Expand()
			Next 
			' The first node is selected only when the first query returned at least one row.
			' With no rows, no node is selected.
			If TreeView1.Nodes.Count > 0 Then TreeView1.SelectedNode = TreeView1.Nodes(0)
			.Visible = True
		End With
		
		' Restores the normal cursor set at the start.
		System.Windows.Forms.Cursor.Current = MousePoint_0
		
	End Sub
	
	'-----------------------------------------------------------
	'ツリービューソートした際の見栄えをよくするための関数
	'   引数：ソート前の符号(文字型)
	'   戻値：符号 + 空白（符合レングス 5以下の場合）
	'-----------------------------------------------------------
    Private Function SortStr(ByRef S_Str As String) As String
        ' Right-aligns a code to four characters: "7" gives "   7", "123" gives " 123", and "1234"
        ' is unchanged. Any other length, including empty, yields an empty string, so the node
        ' text then starts with just the separating space.
        SortStr = ""
        If Not IsDbNull(S_Str) Then
            Select Case Len(S_Str)
                Case 1
                    SortStr = "   " & S_Str
                Case 2
                    SortStr = "  " & S_Str
                Case 3
                    SortStr = " " & S_Str
                Case 4
                    SortStr = S_Str
            End Select
        End If
    End Function

    '-----------------------------------------------------------
    'ツリービュー選択ノードの階層を返す
    '   引数：対象ノード
    '   戻値：階層 ※科目連鎖情報の空白を「１」とした場合、ToNodeの戻値の先頭２バイトをカットした値となる
    '-----------------------------------------------------------
    Private Function NodeLevel(ByRef CheckNode As System.Windows.Forms.TreeNode) As Short
        Dim i As Short
        Dim TmpStr As String
        Dim Cnt As Short
        Cnt = 0
        ' Counts backslashes, the TreeView's default path separator, in FullPath and adds one. A
        ' root gives 1, and a child whose path is "  12 A\  34 B" gives 2.
        TmpStr = CheckNode.FullPath
        For i = 1 To Len(TmpStr)
            If Mid(TmpStr, i, 1) = "\" Then
                Cnt = Cnt + 1
            End If
        Next i
        NodeLevel = Cnt + 1
    End Function
    '----------[終了]ボタンクリック２---------------
	Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click
		' The form is both closed and disposed, so it is not reused after this button.
		Me.Close()
		Me.Dispose()
	End Sub
	
	'----------[決定]ボタンクリック------------------
	Private Sub comOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comOk.Click
        ' Worked example: for NodeText "  34 Bank", Left 4 gives "  34", trimmed to "34". Right
        ' with length 9-4=5 gives " Bank", trimmed to "Bank". With NodeText empty, nothing is
        ' written and the form stays open.
        If NodeText <> "" Then
            frmEnt_Bank.txtGinkoKamoku.Text = Trim(VB.Left(NodeText, 4))
            frmEnt_Bank.lblGinkoName.Text = Trim(VB.Right(NodeText, Len(NodeText) - 4))
            Me.Close()
        End If
    End Sub

    Private Sub frmEnt_BankSub3_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Appends the name returned by GetKeiriName to the title, separated by " - ".
        Me.Text = Me.Text & " - " & GetKeiriName()
        ' Fills the tree before the form is shown.
        Call DispTreeView()
        TargetForm = Me

        TargetForm = Nothing

    End Sub
	Private Sub frmEnt_BankSub3_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    Private Sub TreeView1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TreeView1.DoubleClick
        ' Reuses the OK logic on whatever NodeText the node click handler left. Double-clicking a
        ' root therefore does nothing, because that click cleared NodeText.
        Call comOk_Click(comOk, New System.EventArgs())
    End Sub

    '-----------------------------------------------------------
    'ツリービュー表示後、ノードをクリックした際の処理
    '-----------------------------------------------------------
    Private Sub TreeView1_NodeClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        Dim CheckNode As System.Windows.Forms.TreeNode
        Dim NodeLevelNo As Short
        CheckNode = eventArgs.Node
        NodeLevelNo = NodeLevel(CheckNode)
        ' Level 1 is a root aggregate; only level 2 child accounts can be chosen. Keyboard
        ' selection and the initial selection of the first root do not change NodeText, since only
        ' mouse clicks are handled.
        If NodeLevelNo > 1 Then
            NodeText = CheckNode.Text
        Else
            NodeText = ""
        End If
    End Sub
    Private Sub frmEnt_BankSub3_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Disposes the form once it has closed, whichever way it was closed.
        Me.Dispose()
    End Sub
End Class
