' 007 社福財務: Zaimu.INI through the program's GetiniFile/PutiniFile, the login's password check, and the start to the menu.
Public Class Part007Tests

    ''' <summary>A data folder made as the build makes 007's: Zaimu.INI and DB_KAIKEI.MDB from 007_part/data.</summary>
    Friend Shared Function NewDataFolder() As String
        ' Same layout as the registration tests' folder, but only the accounting database is built
        ' and no global is set, so each caller decides which global points at the folder.
        Dim data As String = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../007_part/data"))
        Dim work As String = IO.Path.Combine(IO.Path.GetTempPath(), "zaimu_" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(work)
        IO.File.Copy(IO.Path.Combine(data, "Zaimu.INI"), IO.Path.Combine(work, "Zaimu.INI"))
        Dim mdb As String = IO.Path.Combine(work, "DB_KAIKEI.MDB")
        For Each sql As String In {"schema_kaikei.sql", "seed_kaikei.sql"}
            Process.Start(New ProcessStartInfo("sqlite3", "-bail """ & mdb & """ "".read '" & data & "/" & sql & "'""") With {.UseShellExecute = False}).WaitForExit()
        Next
        Return work
    End Function

    <Fact>
    Public Sub IniReadsWritesAndMisses()
        Dim ini As String = IO.Path.Combine(NewDataFolder(), "Zaimu.INI")
        ' value starts as "x" so a miss can be seen overwriting it with "" instead of leaving it
        ' as it was.
        Dim value As String = "x"
        ' GetiniFile returns 0 when the key is found and 1 when it is missed, as a Short, and
        ' writes the text into its last argument.
        Assert.Equal(0S, 社福財務.GetiniFile("CoData", "FirstDay", ini, value))
        Assert.Equal("2026/04/01", value)
        Assert.Equal(1S, 社福財務.GetiniFile("CoData", "NoSuchKey", ini, value))
        Assert.Equal("", value)
        ' Reading the key back through GetiniFile shows that the write reached the file with its
        ' Japanese text intact.
        Assert.Equal(0S, 社福財務.PutiniFile("User3", "FullName", ini, "会計 花子"))
        Assert.Equal(0S, 社福財務.GetiniFile("User3", "FullName", ini, value))
        Assert.Equal("会計 花子", value)
        value = "x"
        ' A missing file is treated like a missing key: the result is 1 and the value is emptied,
        ' with no exception.
        Assert.Equal(1S, 社福財務.GetiniFile("CoData", "FirstDay", ini & ".missing", value))
        Assert.Equal("", value)
    End Sub

    <Fact>
    Public Sub LoginPasswordCheck()
        ' frmUser stores EncyptPassword(5, ...); frmLogIn compares the typed text with DecryptedPassword(5, stored).
        Dim ini As String = IO.Path.Combine(NewDataFolder(), "Zaimu.INI")
        社福財務.PutiniFile("User0", "Password", ini, 社福財務.EncyptPassword(5, "secret1"))
        Dim stored As String = ""
        社福財務.GetiniFile("User0", "Password", ini, stored)
        ' The stored text must differ from the typed password, while decrypting it with the same 5
        ' must give the typed password back.
        Assert.NotEqual("secret1", stored)
        ' StrComp returns 0 for equal strings, so the right password compares 0 and a wrong one
        ' compares non-zero.
        Assert.Equal(0, StrComp("secret1", 社福財務.DecryptedPassword(5, stored)))
        Assert.NotEqual(0, StrComp("secret2", 社福財務.DecryptedPassword(5, stored)))
    End Sub

    <Fact>
    Public Sub UserSavedAfterItsRowIsDeselectedKeepsTheList()
        社福財務.Data_Folder = NewDataFolder()
        Dim u As New 社福財務.frmUser
        u.Show()
        u.textUserID.Text = "admin" : u.textPassword.Text = "secret1" : u.textRePassword.Text = "secret1"
        Part007JudgmentTests.Invoke(u, "comEntry_Click", u, EventArgs.Empty)
        ' The row is picked (編集), then deselected, and 登録 is pressed.
        u.ListView1.Items(0).Selected = True
        u.ListView1.Items(0).Selected = False
        Part007JudgmentTests.Invoke(u, "comEntry_Click", u, EventArgs.Empty)
        ' Single throws if the list holds zero or two items, so this proves the second save
        ' neither dropped nor duplicated the user; SubItems(1) holds the user ID.
        Assert.Equal("admin", u.ListView1.Items.Cast(Of ListViewItem).Single().SubItems(1).Text)
        u.Dispose()
    End Sub

    <Fact>
    Public Sub StartRegistersUserLogsInShowsMenuAndExits()
        Dim work As String = NewDataFolder()
        ' The DATA_FOLDER setting is read first and put back in Finally, so the test does not
        ' leave that setting pointing at this temp folder.
        Dim before As String = GetSetting("netZaimu", "FILES", "DATA_FOLDER", "")
        SaveSetting("netZaimu", "FILES", "DATA_FOLDER", work)
        ' seen holds the forms already driven, and a branch removes a name again when its form was
        ' not ready, so it is retried on a later tick; shown records every form that was ever
        ' visible, for the final assert.
        Dim seen As New List(Of String), shown As New HashSet(Of String)
        Dim menuText As String = ""
        ' The Timer raises Tick on the message loop that Main starts, every 200 ms, and all of the
        ' driving happens there.
        Dim t As New Timer With {.Interval = 200}
        ' busy stops a Tick from re-entering while an earlier Tick is still inside a click, for
        ' example when a modal dialog runs its own message loop.
        Dim busy As Boolean, deadline As Date = Now.AddSeconds(60)
        AddHandler t.Tick,
            Sub()
                ' A start that never reaches the menu fails instead of waiting for ever.
                If Now > deadline Then Application.Exit() : Return
                ' A message box shown while the menu loads (Mono now and then leaves its 区分 list unselected) is answered OK.
                For Each mb As Form In Application.OpenForms.Cast(Of Form).Where(Function(o) o.GetType().Name = "MessageBoxForm").ToArray()
                    ' Setting DialogResult on a modal form closes it with that answer.
                    mb.DialogResult = DialogResult.OK
                Next
                ' Not from a DoEvents inside a form's Load or Shown: the form is not ready yet.
                If New StackTrace().GetFrames().Any(Function(fr) fr.GetMethod().Name Like "*_Load" OrElse fr.GetMethod().Name Like "*_Shown") Then Return
                If busy Then Return
                busy = True
                ' ToArray copies OpenForms first, because closing forms inside the loop would
                ' change the collection.
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                    If f.Visible Then shown.Add(f.Name)
                    If Not f.Visible OrElse seen.Contains(f.Name) Then Continue For
                    seen.Add(f.Name)
                    Select Case f.Name
                        Case "frmUser"
                            Dim u As 社福財務.frmUser = CType(f, 社福財務.frmUser)
                            u.textUserID.Text = "admin" : u.textPassword.Text = "secret1" : u.textRePassword.Text = "secret1" : u.textUserName.Text = "管理者"
                            CType(f.Controls.Find("comEntry", True)(0), Button).PerformClick()
                            Dim registered As String = ""
                            社福財務.GetiniFile("User0", "UserName", IO.Path.Combine(work, "Zaimu.INI"), registered)
                            ' If User0's UserName in the INI is not yet "admin", the registration
                            ' did not take, and the form is tried again on a later tick.
                            If registered <> "admin" Then seen.Remove(f.Name) : Continue For
                            ' Clearing Modified stops Close from treating the boxes as edited
                            ' after the save.
                            For Each tb As TextBox In {u.textUserID, u.textPassword, u.textRePassword, u.textUserName, u.textMemo}
                                tb.Modified = False
                            Next
                            f.Close()
                        Case "frmLogIn"
                            ' Its 会計 list is filled in Shown: wait for it.
                            If CType(f.Controls.Find("ListView1", True)(0), ListView).Items.Count = 0 Then seen.Remove(f.Name) : Continue For
                            f.Controls.Find("txtUserName", True)(0).Text = "admin"
                            f.Controls.Find("txtPassword", True)(0).Text = "secret1"
                            CType(f.Controls.Find("comOk", True)(0), Button).PerformClick()
                            ' A form still visible after OK means the login did not go through, so
                            ' it is retried.
                            If f.Visible Then seen.Remove(f.Name)
                        Case "frmSimpleMenu"
                            Dim m As 社福財務.frmSimpleMenu = CType(f, 社福財務.frmSimpleMenu)
                            m.optMenuBottun(1).Checked = True
                            ' menuText records the 区分 combo and the first sub-menu button's
                            ' caption after the second option button is checked.
                            menuText = m.cmbKeiriType.Text & "/" & m.comSubMenu_0.Text
                            ' Closing the menu lets Main return; if the menu is never reached, the
                            ' deadline's Application.Exit ends Main instead.
                            m.comClose.PerformClick()
                        Case Else
                            seen.Remove(f.Name)
                    End Select
                Next
                busy = False
            End Sub
        t.Start()
        Try
            社福財務.ModuleZaimu.Main()
        Finally
            t.Stop()
            If before = "" Then DeleteSetting("netZaimu", "FILES", "DATA_FOLDER") Else SaveSetting("netZaimu", "FILES", "DATA_FOLDER", before)
        End Try
        Dim user As String = ""
        社福財務.GetiniFile("User0", "UserName", IO.Path.Combine(work, "Zaimu.INI"), user)
        Assert.Equal("admin", user)
        ' xUnit's Subset checks that the second set lies within the first, so all four forms must
        ' have been visible at some point, and other forms may appear as well.
        Assert.Subset(shown, New HashSet(Of String)({"frmUser", "frmLogIn", "MDIForm1", "frmSimpleMenu"}))
        Assert.Equal("本部/月次明細 印刷", menuText)
    End Sub

End Class
