' Sets up and drives a chooser form that lists accounts by level: load picks panel visibility,
' window size, check box and option states from ViewMode and AutoDenpyo, then resets the level
' counter SyubetuType to SYUBETU_HOJYO. In selection mode, OK on an item ending in "→" raises the
' level, stores the item's key, text and StateImageIndex in the Temp arrays at that level, and
' redraws through ViewKamokuList. Back lowers the level and redraws the same way. Any other
' selection is passed to InputOnlyMode or ParentChildMode.
Partial Friend Class frmIpt_Kamoku_Search2
    Inherits System.Windows.Forms.Form

#Region "Field"
#End Region


#Region "Property"
#End Region


    Private Sub frmIpt_Kamoku_Search2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        IsFormLoaded = False
        Me.Text = Me.Text & " - " & GetKeiriName()
        PanelKamokuSelect.Height = 72
        txtSearchStr.Text = ""

        If ViewMode = enumViewMode.FORM_VIEWMODE Then
            PanelTop.Visible = False
        Else
            PanelTop.Visible = True
        End If
        optKamokuType_BS.Checked = True

        If ViewMode = enumViewMode.FORM_VIEWMODE_CHK Then
            comBack.Enabled = True
            chkSikinKamoku.Visible = False
            optKamokuType_CF.Enabled = True
        End If
        ' In input mode, AutoDenpyo decides whether the check box is offered. When shown it starts
        ' Unchecked and the CF option is disabled; when hidden it is forced to Checked.
        If ViewMode = enumViewMode.FORM_VIEWMODE Then
            comBack.Enabled = False
            If AutoDenpyo = True Then
                chkSikinKamoku.Visible = True
                chkSikinKamoku.CheckState = System.Windows.Forms.CheckState.Unchecked
                optKamokuType_CF.Enabled = False
            Else
                chkSikinKamoku.Visible = False
                chkSikinKamoku.CheckState = System.Windows.Forms.CheckState.Checked
                optKamokuType_CF.Enabled = True
            End If
        End If
        If ViewMode = enumViewMode.FORM_VIEWMODE Then
            Me.Size = New System.Drawing.Size(990, 419)
        Else
            Me.Size = New System.Drawing.Size(990, 462)
        End If

        ' Every load starts at the top level, so Back is disabled until OK drills down.
        SyubetuType = enumSyubetuType.SYUBETU_HOJYO
        comBack.Enabled = False

        TargetForm = Me
        TargetForm = Nothing
        Me.Top = 0
        ' Centers horizontally on the primary screen: on a 1920-pixel-wide screen, (1920 - 990) /
        ' 2 = 465.
        Me.Left = CInt((System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2)
    End Sub

    Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click
        System.Windows.Forms.Application.DoEvents()
        Me.Close()
    End Sub

    Private Sub comOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comOK.Click
        With ListView1
            ' With no item or no selection, the click does nothing, so neither mode's handler sees
            ' an empty list.
            If .Items.Count = 0 Then Exit Sub
            If .SelectedItems.Count <= 0 Then Exit Sub
            ' Takes the item name from its sixth character on: five leading characters followed by
            ' "123" give 123; CInt throws if the rest is not a number.
            RESULT_KOTEI_CODE = CInt(Trim(Mid(.SelectedItems(0).Name, 6)))

            If ViewMode = enumViewMode.FORM_VIEWMODE Then    '入力モード
                If IsNumeric(RESULT_KOTEI_CODE) Then
                    InputOnlyMode(RESULT_KOTEI_CODE)
                Else
                    comClose.PerformClick()
                End If
            Else                    '選択モード
                If Strings.Right(.FocusedItem.Text, 1) = "→" Then
                    SyubetuType += 1
                    comBack.Enabled = True
                    TempKEY(SyubetuType) = ListView1.FocusedItem.Name
                    ' Strips the trailing arrow and spaces, so "Cash →" is stored as "Cash".
                    TempText(SyubetuType) = Trim(Strings.Left(.FocusedItem.Text, Len(.FocusedItem.Text) - 1))
                    TempTaisyaku(SyubetuType) = .FocusedItem.StateImageIndex
                    ViewKamokuList()
                    ListSetFocus()
                    If ListView1.Items.Count > 0 Then
                        ListView1.Items(0).Selected = True
                        ListView1.Select()
                    End If
                Else
                    ParentChildMode(RESULT_KOTEI_CODE)  '親子指定モード
                End If
            End If
        End With
    End Sub

    Private Sub comBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comBack.Click
        ' Returning to SYUBETU_HOJYO disables Back again, so the level cannot go below the
        ' starting one.
        SyubetuType -= 1
        comBack.Enabled = True
        If SyubetuType = enumSyubetuType.SYUBETU_HOJYO Then
            comBack.Enabled = False
        End If
        Up_Down = True
        ViewKamokuList()
        ListSetFocus()
        If ListView1.Items.Count > 0 Then
            ListView1.Items(0).Selected = True
            ListView1.Select()
        End If
    End Sub

    ''' <summary>
    ''' A double-click goes through the same checks and branches as pressing OK.
    ''' </summary>
    Private Sub ListView1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListView1.DoubleClick
        comOK.PerformClick()
    End Sub

End Class
