' Recursive helpers over a Windows Forms control tree clear input controls, flatten the tree, and
' join current input values into one string. GetControlData reads values in the order
' GetAllControls returns, so each container's children follow it.
Option Explicit On

Module ModuleControl
    ''' <summary>
    ''' Resets each child by type, removing a combo box's items rather than only its selection, and
    ''' then recurses into it, so controls inside panels or group boxes are reached too.
    ''' </summary>
    Public Sub ControlClear(ByVal top As Control)
        Dim c As Control
        For Each c In top.Controls
            If TypeOf c Is TextBox Then
                CType(c, TextBox).Clear()
            ElseIf TypeOf c Is ComboBox Then
                CType(c, ComboBox).Items.Clear()
            ElseIf TypeOf c Is CheckBox Then
                CType(c, CheckBox).Checked = False
            ElseIf TypeOf c Is RadioButton Then
                CType(c, RadioButton).Checked = False
            End If
            ControlClear(c)
        Next c
    End Sub

    ''' <summary>
    ''' Builds a pre-order list in which each child is followed by all its descendants before its
    ''' next sibling; top itself is not included.
    ''' </summary>
    Public Function GetAllControls(ByVal top As Control) As Control()
        Dim arrayList As New ArrayList()
        Dim c As Control
        For Each c In top.Controls
            arrayList.Add(c)
            arrayList.AddRange(GetAllControls(c))
        Next c
        Return CType(arrayList.ToArray(GetType(Control)), Control())
    End Function

    ''' <summary>
    ''' Joins trimmed values with no separator, so check and radio boxes add True or False, and
    ''' texts ab and c give the same string as a and bc. Controls with an empty Name are skipped.
    ''' </summary>
    Public Function GetControlData(ByVal top As Control, _
                                   Optional ByVal NotInitControl As ArrayList = Nothing) As String

        Dim ctrl() As Control
        Dim ctrlData As String = ""

        ' フォーム上の全部のコントロールを取り出す
        ctrl = GetAllControls(top)
        Dim c As Control
        For Each c In ctrl
            ' 不要なコントロールか確認
            If c.Name <> "" Then
                If TypeOf c Is TextBox Then
                    ctrlData &= CType(c, TextBox).Text.Trim
                ElseIf TypeOf c Is ComboBox Then
                    ctrlData &= CType(c, ComboBox).Text.Trim
                ElseIf TypeOf c Is CheckBox Then
                    ctrlData &= CType(c, CheckBox).Checked.ToString.Trim
                ElseIf TypeOf c Is RadioButton Then
                    ctrlData &= CType(c, RadioButton).Checked.ToString.Trim
                End If
            End If
        Next c
        Return ctrlData
    End Function

    ''' <summary>
    ''' Returns False for a hidden control; with NotInitControl set to Nothing, visibility alone
    ''' decides.
    ''' </summary>
    Private Function IsControlData(ByVal c As Control, _
                                   ByVal NotInitControl As ArrayList) As Boolean
        Dim retValue As Boolean = True
        ' Visibleプロパティが「False」なら対象外
        If c.Visible Then
            ' NotInitControl配列に格納されているコントロールも対象外
            If NotInitControl IsNot Nothing Then
                Dim cNotInit As Control
                For Each cNotInit In NotInitControl
                    ' 不要なコントロールか確認
                    If c.Name Is cNotInit.Name Then
                        retValue = False
                        Exit For
                    End If
                Next
            End If
        Else
            retValue = False
        End If

        Return retValue
    End Function

End Module
