Imports System.Reflection

''' <summary>
''' The setup window and user security, entered through IEltaLio.ShowAutoFocusSetup as the host does.
''' </summary>
Public Class SetupTests

  ''' <summary>
  ''' Tests copy this file in or delete it to control what a role change reads.
  ''' </summary>
  Private Shared ReadOnly Profiles As String = IO.Path.Combine(Application.StartupPath, "SecurityProfiles.xml")

  ''' <summary>Clicks c as a user does, on its shown tab (its handler reads markers, which read visible only there).</summary>
  Private Shared Sub Click(ByVal c As Control, Optional ByVal handler As String = "OnClick")
    ' Selecting the control's tab first makes the markers the handler reads count as visible. The
    ' named handler is then raised with empty event args.
    If TypeOf c.Parent Is TabPage Then CType(c.Parent.Parent, TabControl).SelectedTab = CType(c.Parent, TabPage)
    Raise(c, handler, EventArgs.Empty)
  End Sub

  ''' <summary>
  ''' Shows the second privileges tab and sets ContextMenu's private src_control field by
  ''' reflection, so the item's handler takes area as the label the menu was opened over without
  ''' showing the menu.
  ''' </summary>
  Private Shared Sub MenuOn(ByVal f As Setup_UsersSecurity, ByVal area As Label, ByVal item As MenuItem)
    f.tbUserSecurity_Priveleges.SelectedIndex = 1
    GetType(ContextMenu).GetField("src_control", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f.mnuPriveleges, area)
    item.PerformClick()
  End Sub

  Private Shared Sub Show(ByVal h As IEltaLio)
    Ui.Run(Sub() h.ShowAutoFocusSetup(Db.Server, Db.Database, "admin", "admin"))
  End Sub

  ''' <summary>Opens the clerk's Setup_UsersSecurity from the Security panel and runs act on its privileges tab.</summary>
  Private Shared Sub OnClerk(ByVal act As Action(Of Setup_UsersSecurity))
    ' Two answers chain here. The setup window opens the first user's security window modally
    ' through the menu, then the second answer runs act on its privileges tab. Each answer cancels
    ' its window, so the security window closes before the setup window, and ShowAutoFocusSetup
    ' returns.
    Dim h As IEltaLio = Db.Host()
    Ui.When(Of AutoFocus_Setup)(Sub(f)
                                  f.lsvSetup_Security_Users.Items(0).Selected = True
                                  f.mnuUserSecurity_ModifyUser.PerformClick()
                                  f.DialogResult = DialogResult.Cancel
                                End Sub)
    Ui.When(Of Setup_UsersSecurity)(Sub(f)
                                      f.TabControl1.SelectedIndex = 1
                                      act(f)
                                      f.DialogResult = DialogResult.Cancel
                                    End Sub)
    Show(h)
  End Sub

  ''' <summary>The shown privilege markers (from those starting with only), sorted: "GLSetup WIP_Print"; a marker reads visible only on its shown tab.</summary>
  Private Shared Function Markers(ByVal f As Setup_UsersSecurity, Optional ByVal only As String = "") As String
    ' Visits both tabs because a marker reads visible only on the shown tab. With the fixed
    ' 14-character prefix cut off, a three-part name is either Area_Module, kept as it is
    ' (WIP_Print), or Area_Enabled, reduced to Area (GLSetup). The only prefix filter keeps names
    ' that start with it. The second tab is left selected.
    Dim shown As New List(Of String)
    For page As Integer = 0 To 1
      f.tbUserSecurity_Priveleges.SelectedIndex = page
      For Each c As Control In f.tbUserSecurity_Priveleges.TabPages(page).Controls
        If c.Visible AndAlso c.Name.Split("_"c).Length = 3 AndAlso c.Name.Substring(14).StartsWith(only) Then shown.Add(c.Name.Substring(14).Replace("_Enabled", ""))
      Next
    Next
    ' An ordinal sort keeps the order the expected strings use, whatever the culture.
    shown.Sort(StringComparer.Ordinal)
    Return String.Join(" ", shown.ToArray)
  End Function

  Private Shared Sub SetRole(ByVal f As Setup_UsersSecurity, ByVal role As String)
    f.cbDefaultRoles.SelectedItem = role
    ' The button applies the selected role, which reads the profile file.
    f.cmdSetSelectedDefaultRole.PerformClick()
  End Sub

  <Fact>
  Public Sub EachSetupLabelSwapsInItsPanel()
    Dim h As IEltaLio = Db.Host()
    Ui.When(Of AutoFocus_Setup)(Sub(f)
                                  ' Pairs of label and panel name suffixes, which differ for some
                                  ' entries (PO opens pnSetup_PurchaseOrder). Ending on
                                  ' CompanyInfo checks that the Settings panel is also moved away.
                                  Dim pairs As String() = {"CompanyInfo", "CompanyInfo", "Security", "Security", "GeneralLedgerCodes", "GeneralLedger",
                                    "FileLocations", "FileLocations", "Invoice", "Invoice", "Departments", "Departments", "PO", "PurchaseOrder",
                                    "AutoComplete", "AutoComplete", "ZipCodes", "ZipCodes", "UserDefinedFields", "UserDefinedFields",
                                    "ImportTranslation", "ImportTranslation", "Scheduling", "Scheduling", "Settings", "Settings", "CompanyInfo", "CompanyInfo"}
                                  Dim last As Control = Nothing, lastLabel As Label = Nothing
                                  For i As Integer = 0 To pairs.Length - 1 Step 2
                                    Dim lbl As Label = CType(f.Controls.Find("lblSetup_" & pairs(i), True)(0), Label)
                                    Dim pn As Control = f.Controls.Find("pnSetup_" & pairs(i + 1), True)(0)
                                    Click(lbl)
                                    ' The shown panel is placed at x 184. ImportTranslation sits
                                    ' at y 4 and every other panel at y 8.
                                    Assert.Equal(New Drawing.Point(184, If(pairs(i) = "ImportTranslation", 4, 8)), pn.Location)
                                    Assert.True(lbl.Font.Bold, pairs(i))
                                    If last IsNot Nothing Then
                                      ' The panel shown before is parked far off to the left, and
                                      ' its label loses bold.
                                      Assert.True(last.Left < -10000, last.Name)
                                      Assert.False(lastLabel.Font.Bold, lastLabel.Name)
                                    End If
                                    last = pn : lastLabel = lbl
                                  Next
                                  f.DialogResult = DialogResult.Cancel
                                End Sub)
    Show(h)
  End Sub

  <Fact>
  Public Sub TheSecurityPanelListsAllButTheSystemUsersAndOpensTheChosenUser()
    Dim h As IEltaLio = Db.Host()
    ' Of the four users added, only parts is expected in the list, so the other three are treated
    ' as system users.
    For Each u As String In New String() {"webview", "jobtrack", "sa", "parts"}
      Db.Scalar("INSERT INTO Users (UserID, UserName, FullName, TotalLogins) VALUES (@p0, @p0, 'Parts Runner', 3)", u)
    Next
    ' These values on clerk are the ones the first security window is expected to show.
    Db.Scalar("UPDATE Users SET TotalLogins = 7, LastLoggedIn = @p0, PinNavigator = 1 WHERE UserID = 'clerk'", New Date(2024, 3, 5))
    Ui.When(Of AutoFocus_Setup)(Sub(f)
                                  Dim names As New List(Of String)
                                  For Each it As ListViewItem In f.lsvSetup_Security_Users.Items
                                    names.Add(it.Text)
                                  Next
                                  Assert.Equal("clerk parts", String.Join(" ", names.ToArray))
                                  f.lsvSetup_Security_Users.Items(0).Selected = True
                                  ' The double-click opens the first security window, and the menu
                                  ' then opens the second. The two Setup_UsersSecurity answers are
                                  ' used in the order they were queued, so the clerk window gets
                                  ' the first one.
                                  Click(f.lsvSetup_Security_Users, "OnDoubleClick")
                                  f.lsvSetup_Security_Users.Items(0).Selected = False
                                  f.lsvSetup_Security_Users.Items(1).Selected = True
                                  f.mnuUserSecurity_ModifyUser.PerformClick()
                                  f.DialogResult = DialogResult.Cancel
                                End Sub)
    Ui.When(Of Setup_UsersSecurity)(Sub(f)
                                      Assert.Equal("User Security for Front Desk Clerk", f.Text)
                                      Assert.Equal("2|7|" & New Date(2024, 3, 5).ToShortDateString & "|clerk|Front Desk Clerk|User",
                                        String.Join("|", f.lblUserSecurity_UserId.Text, f.lblUserSecurity_TotalLogins.Text, f.lblUserSecurity_LastLogIn.Text,
                                                    f.txtUserSecurity_UserName.Text, f.txtUserSecurity_FullName.Text, f.cbDefaultRoles.Text))
                                      Assert.True(f.chkUserSecurity_PinMenu.Checked)
                                      Assert.False(f.chkUserSecurity_ShowPreview.Checked)
                                      ' The user name cannot be edited for an existing user.
                                      Assert.False(f.txtUserSecurity_UserName.Enabled)
                                      f.DialogResult = DialogResult.Cancel
                                    End Sub)
    Ui.When(Of Setup_UsersSecurity)(Sub(f)
                                      Assert.Equal("User Security for Parts Runner|parts|3", f.Text & "|" & f.txtUserSecurity_UserName.Text & "|" & f.lblUserSecurity_TotalLogins.Text)
                                      f.DialogResult = DialogResult.Cancel
                                    End Sub)
    Show(h)
  End Sub

  <Fact>
  Public Sub SetRoleLoadsTheRolesAreasAndModulesFromTheProfileFile()
    ' Copies the profile file from the test assembly's folder to where the program reads it. The
    ' Finally block removes it, so other tests start with no file.
    IO.File.Copy(IO.Path.Combine(IO.Path.GetDirectoryName(GetType(SetupTests).Assembly.Location), "SecurityProfiles.xml"), Profiles, True)
    Try
      OnClerk(Sub(f)
                SetRole(f, "Estimator")
                Assert.Equal("CompletedWork_Print CompletedWork_View Contacts_Modify Contacts_Print Contacts_View Costing_View " &
                             "PendingWork_Delete PendingWork_Modify PendingWork_Print PendingWork_View ProductionReports Scheduling " &
                             "WIP_Modify WIP_Print WIP_View", Markers(f))
                SetRole(f, "Administrator (Full Access)")
                ' The full-access role shows only the Administrator marker and disables the other
                ' labels.
                Assert.Equal("Administrator", Markers(f))
                Assert.False(f.lblPriveleges_GLSetup.Enabled)
                SetRole(f, "User")
                Assert.Equal("CompletedWork_View Contacts_View PendingWork_View Scheduling WIP_Print WIP_View", Markers(f))
                Assert.True(f.lblPriveleges_GLSetup.Enabled AndAlso f.lblPriveleges_WIP.Enabled)
              End Sub)
    Finally
      IO.File.Delete(Profiles)
    End Try
  End Sub

  <Fact>
  Public Sub AreaAndModuleLabelsToggleTheirMarkersAndAdministratorLocksTheRest()
    OnClerk(Sub(f)
              ' Clicking an area label turns its Enabled marker on, and clicking again turns it
              ' off.
              Click(f.lblPriveleges_GLSetup)
              Assert.Equal("GLSetup", Markers(f, "GLSetup"))
              Click(f.lblPriveleges_GLSetup)
              Assert.Equal("", Markers(f, "GLSetup"))
              ' The clerk starts with all four WIP module markers on. The Print menu item turns
              ' that one module off, and Select All turns every module back on.
              Assert.Equal("WIP_Delete WIP_Modify WIP_Print WIP_View", Markers(f, "WIP"))
              MenuOn(f, f.lblPriveleges_WIP, f.mnuPriveleges_Print)
              Assert.Equal("WIP_Delete WIP_Modify WIP_View", Markers(f, "WIP"))
              MenuOn(f, f.lblPriveleges_WIP, f.mnuPriveleges_SelectAll)
              Assert.Equal("WIP_Delete WIP_Modify WIP_Print WIP_View", Markers(f, "WIP"))
              Click(f.lblPriveleges_Administrator)
              Assert.Equal("Administrator", Markers(f))
              ' While Administrator is on, the other labels are disabled. Clicking it again clears
              ' every marker and enables them.
              Assert.False(f.lblPriveleges_Scheduling.Enabled OrElse f.lblPriveleges_WIP.Enabled)
              Click(f.lblPriveleges_Administrator)
              Assert.Equal("", Markers(f))
              Assert.True(f.lblPriveleges_Scheduling.Enabled AndAlso f.lblPriveleges_WIP.Enabled)
            End Sub)
  End Sub

  <Fact>
  Public Sub ClearTurnsEveryMarkerOffAndUnlocksTheLabels()
    OnClerk(Sub(f)
              Click(f.lblPriveleges_Invoices)
              f.cmdUserSecurity_UserPriveleges_Clear.PerformClick()
              Assert.Equal("", Markers(f))
              Click(f.lblPriveleges_Administrator)
              ' Clear also unlocks the labels that Administrator disabled.
              f.cmdUserSecurity_UserPriveleges_Clear.PerformClick()
              Assert.Equal("", Markers(f))
              Assert.True(f.lblPriveleges_Invoices.Enabled AndAlso f.lblPriveleges_Costing.Enabled)
            End Sub)
  End Sub

  <Fact>
  Public Sub SetRoleWithAMissingOrBrokenProfileFileSaysSoAndLeavesTheMarkersOff()
    ' With no file present, SetRole goes through the error path.
    IO.File.Delete(Profiles)
    Try
      Dim text As String = Nothing
      OnClerk(Sub(f)
                ' Both message boxes must appear during the test, since Ui.Run fails on answers
                ' left unused. The first one's text is captured for the check below.
                Ui.Answer("General Exception Profile Settings XNL File", DialogResult.OK, Sub(m) text = Said(m))
                Ui.Answer("Profile XML Read Error", DialogResult.OK)
                ' A marker is set before each role change, which shows that a failed load still
                ' leaves every marker off.
                Click(f.lblPriveleges_GLSetup)
                SetRole(f, "User")
                Assert.StartsWith("There was a general exception generated while attempting to read from the profile settings XML file.", text)
                Assert.Equal("", Markers(f))
                ' An unclosed document makes the file present but unreadable as XML.
                IO.File.WriteAllText(Profiles, "<Profiles><Profile>")
                Click(f.lblPriveleges_GLSetup)
                SetRole(f, "Manager")
                Assert.Equal("", Markers(f))
                ' The labels still toggle normally after a failed load.
                Click(f.lblPriveleges_GLSetup)
                Assert.Equal("GLSetup", Markers(f))
              End Sub)
    Finally
      IO.File.Delete(Profiles)
    End Try
  End Sub

End Class
