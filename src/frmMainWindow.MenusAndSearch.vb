' Handles the main window's menus, toolbar buttons, search box and account-list colouring. Menu
' and toolbar clicks lead to shared routines: row moves go through MoveSelectedItems, the
' read-only switch goes through ResetEdit, and the tools menu is rebuilt from Tools.ini each time
' it opens, with each item carrying its process settings in its Tag. Searches read each row
' through Account.FromListItem, match the checked fields case-insensitively and keep a
' most-recent-first history in the search box. Any change to row order sets listChanged and is
' followed by DrawItemsBackgroundColor, because row colours depend on both the date column and
' each row's index parity.
Partial Class frmMainWindow
    Inherits System.Windows.Forms.Form

#Region " Menu Event Handlers "
    ''' <summary>
    ''' Takes the selected rows out of the list and puts them back as one block at a new position,
    ''' in their original relative order. The Up and Down cases read SelectedIndexData(0), so at
    ''' least one row must be selected. Down also needs the last selected row not to be the list's
    ''' last row; EnableEditControls turns the move buttons off in that case.
    ''' </summary>
    Private Sub MoveSelectedItems(ByVal moveTo As MoveToOptions)
        Dim SelectedItemCount As Integer
        Dim i As Integer
        Dim SelectedIndexData As Integer()
        Dim SelectedItemsData As ListViewItem()


        ' Paired with EndUpdate at the end, so the list does not repaint between the removals and
        ' the reinsertions.
        lvAccounts.BeginUpdate()

        ' Store some data before we start to move our items( else it will not work ).

        ReDim SelectedIndexData(lvAccounts.SelectedIndices.Count - 1)

        ' The indices and the item references are copied into parallel arrays. Position k of
        ' SelectedItemsData is expected to be the row at SelectedIndexData(k), which lets the
        ' items be reinserted in their original order.
        lvAccounts.SelectedIndices.CopyTo(SelectedIndexData, 0)

        ReDim SelectedItemsData(SelectedIndexData.Length - 1)

        lvAccounts.SelectedItems.CopyTo(SelectedItemsData, 0)

        ' Remove those items from list( from bottom, else the indices shift ).

        For i = SelectedIndexData.Length - 1 To 0 Step -1
            lvAccounts.Items.RemoveAt(SelectedIndexData(i))
        Next

        ' Now calculate the new index.
        Dim InsertIndex As Integer

        ' The test "Length - 1 <> last - first" is true exactly when the selected indices have
        ' gaps. For example, 2,3,4 gives 2 = 4 - 2 (no gaps), while 2,4,5 gives 2 <> 3 (gaps). A
        ' selection with gaps is first gathered into one block rather than shifted.
        Select Case moveTo
            Case MoveToOptions.Up
                ' When the first selected row is already row 0, InsertIndex keeps its default of 0
                ' and the block stays at the top.
                If SelectedIndexData(0) > 0 Then
                    If (SelectedIndexData.Length - 1 <> SelectedIndexData(SelectedIndexData.Length - 1) - SelectedIndexData(0)) Then
                        ' For a selection with gaps, the block is gathered at the first selected
                        ' position. For example, rows 2,4,5 become rows 2,3,4.
                        InsertIndex = SelectedIndexData(0)
                    Else
                        ' For a selection without gaps, the block moves up by one. For example,
                        ' rows 2,3,4 become rows 1,2,3.
                        InsertIndex = SelectedIndexData(0) - 1
                    End If
                End If
            Case MoveToOptions.Down
                If (SelectedIndexData.Length - 1 <> SelectedIndexData(SelectedIndexData.Length - 1) - SelectedIndexData(0)) Then
                    ' For a selection with gaps, the block is gathered so that it ends at the last
                    ' selected position. For example, rows 1,3 give 3 - 1 = 2, so the rows land at
                    ' 2 and 3.
                    InsertIndex = (SelectedIndexData(SelectedIndexData.Length - 1)) - (SelectedIndexData.Length - 1)
                Else
                    ' For a selection without gaps, the block moves down by one. For example, rows
                    ' 1,2 give 2 - 1 + 1 = 2, so the rows land at 2 and 3. Because the moved rows
                    ' were already removed, this is the old index minus the count plus one.
                    InsertIndex = (SelectedIndexData(SelectedIndexData.Length - 1)) - (SelectedIndexData.Length - 1) + 1
                End If
            Case MoveToOptions.Top
                InsertIndex = 0
            Case MoveToOptions.Bottom
                ' Items.Count is read after the removals, so inserting at this index appends the
                ' block after the remaining rows.
                InsertIndex = lvAccounts.Items.Count
        End Select

        ' And finally insert our items, with the original order still intact.

        With lvAccounts
            ' The block fills consecutive indices from InsertIndex onward, one index per moved
            ' row.
            For i = InsertIndex To InsertIndex + SelectedItemsData.Length - 1
                Dim item As ListViewItem

                ' SelectedItemCount starts at 0 and is used only as the read position in
                ' SelectedItemsData.
                item = .Items.Insert(i, SelectedItemsData(SelectedItemCount))
                ' Each moved row is selected again, so the selection follows the block and
                ' repeated moves work on the same rows.
                item.Selected = True

                SelectedItemCount += 1
            Next

            ' Make sure the first item is visible.
            If (moveTo = MoveToOptions.Up OrElse moveTo = MoveToOptions.Top) Then
                Dim itemv As ListViewItem
                ' For Up and Top, the first row of the block gets the focus and is scrolled into
                ' view, since the block moved toward the start.
                itemv = .Items(InsertIndex)
                itemv.Focused = True
                itemv.EnsureVisible()
            Else
                Dim itemv As ListViewItem
                ' For Down and Bottom, the last row of the block gets the focus and is scrolled
                ' into view.
                itemv = .Items(InsertIndex + SelectedIndexData.Length - 1)
                itemv.Focused = True
                itemv.EnsureVisible()
            End If
        End With

        ' Flags the account list as changed, so the new order counts as an edit.
        listChanged = True

        ' Rows changed position, so the alternating stripe colours, which depend on index parity,
        ' are recomputed from row 0.
        DrawItemsBackgroundColor()
        lvAccounts.EndUpdate()
    End Sub

    ''' <summary>
    ''' The menu commands and the toolbar buttons call the same MoveSelectedItems routine.
    ''' </summary>
    Private Sub mnuMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMoveUp.Click
        MoveSelectedItems(MoveToOptions.Up)
    End Sub

    Private Sub mnuMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMoveDown.Click
        MoveSelectedItems(MoveToOptions.Down)
    End Sub

    ''' <summary>
    ''' Selects every row one at a time, so the list's selection events fire for each row.
    ''' </summary>
    Private Sub mnuSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectAll.Click
        For Each ListItem As ListViewItem In lvAccounts.Items
            ListItem.Selected = True
        Next
    End Sub

    ''' <summary>
    ''' Flips each row's selection, so selected rows become unselected and the others become
    ''' selected.
    ''' </summary>
    Private Sub mnuSelectInvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectInvert.Click
        For Each ListItem As ListViewItem In lvAccounts.Items
            ListItem.Selected = Not ListItem.Selected
        Next
    End Sub

    ''' <summary>
    ''' Each check mark is re-read from the real state whenever the menu opens, because the same
    ''' settings can also be changed from other controls, such as btnLoginOptionBarControl.
    ''' </summary>
    Private Sub mnuView_DropDownOpening(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuView.DropDownOpening
        mnuToolBar.Checked = barAccountTools.Visible
        mnuStatusBar.Checked = barStatus.Visible
        ' The menu item is checked while the second panel is shown, which is the inverse of
        ' Panel2Collapsed.
        mnuLoginOptionPanel.Checked = Not SptContainer.Panel2Collapsed
        mnuTopMost.Checked = TopMost
    End Sub

    Private Sub mnuToolBar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolBar.Click
        barAccountTools.Visible = Not barAccountTools.Visible
    End Sub

    Private Sub mnuStatusBar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStatusBar.Click
        barStatus.Visible = Not barStatus.Visible
    End Sub

    ''' <summary>
    ''' Also reached through btnLoginOptionBarControl_Click. After the panel is toggled, the
    ''' button's icon and tooltip are set to offer the opposite action, and the search box width is
    ''' recalculated because the space for it changed.
    ''' </summary>
    Private Sub mnuLoginOptionPanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLoginOptionPanel.Click
        SptContainer.Panel2Collapsed = Not SptContainer.Panel2Collapsed

        ' Change the look/tooltip
        If SptContainer.Panel2Collapsed Then
            btnLoginOptionBarControl.Image = My.Resources.Collapse
            btnLoginOptionBarControl.ToolTipText = "显示登录选项面板"
        Else
            btnLoginOptionBarControl.Image = My.Resources.Expand
            btnLoginOptionBarControl.ToolTipText = "隐藏登录选项面板"
        End If

        'SearchBox adjust
        ResizeSearchComboBoxWidth()
    End Sub

    ''' <summary>
    ''' Only repaints the list; no account data is reloaded.
    ''' </summary>
    Private Sub mnuRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRefresh.Click
        lvAccounts.Refresh()
    End Sub

    Private Sub mnuTopMost_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTopMost.Click
        TopMost = Not TopMost
    End Sub

    ''' <summary>
    ''' The tools submenu is rebuilt on every opening, so changes to Tools.ini appear without a
    ''' restart. The submenu is disabled when the file yields no sections.
    ''' </summary>
    Private Sub mnuTool_DropDownOpening(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTool.DropDownOpening
        LoadToolMenuItems()
        mnuOtherTools.Enabled = mnuOtherTools.HasDropDownItems
    End Sub

    Private Sub mnuManageKeyTranslates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuManageKeyTranslates.Click
        ' A null or empty install directory is treated as "not installed", and the dialog is not
        ' opened.
        If String.IsNullOrEmpty(Tencent.Games.QQSpeed.InstallDirectory) Then
            MsgBox("QQ 飞车客户端未安装。", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        frmManageKTs.ShowDialog()
    End Sub


    ''' <summary>
    ''' Column sorting cannot be toggled while editing is disabled, because ResetEdit already makes
    ''' the header non-clickable, which blocks sorting on its own.
    ''' </summary>
    Private Sub mnuAccountList_DropDownOpening(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAccountList.DropDownOpening
        mnuDisableEdit.Checked = disabledEdit
        mnuDisableColumnSort.Enabled = Not disabledEdit
        mnuDisableColumnSort.Checked = disabledColumnSort
        mnuSelectedItemsRemember.Checked = GlobalModule.SelectedItemsRemember
    End Sub

    ''' <summary>
    ''' The flag is flipped first, and ResetEdit then applies it to the controls.
    ''' </summary>
    Private Sub mnuDisableEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDisableEdit.Click
        disabledEdit = Not disabledEdit
        ResetEdit()
    End Sub

    Private Sub ResetEdit()
        ' Set here too, so that Ctrl+I follows read-only mode before the File menu is opened.
        mnuImportAccounts.Enabled = Not disabledEdit
        ' The edit buttons and the header clickability are set together, so read-only mode also
        ' stops reordering by sort.
        If disabledEdit Then
            DisableEditControls()
            ' A non-clickable header blocks sorting as well (see lvAccounts_ColumnClick).
            lvAccounts.HeaderStyle = ColumnHeaderStyle.Nonclickable
        Else
            ' Leaving read-only mode restores the buttons to match the current selection, instead
            ' of simply enabling all of them.
            EnableEditControls()
            EnableColumnSort()
        End If
    End Sub

    ''' <summary>
    ''' Turns off all five edit buttons, whatever is selected.
    ''' </summary>
    Private Sub DisableEditControls()
        btnAddAccount.Enabled = False
        btnDeleteAccount.Enabled = False
        btnEditAccount.Enabled = False
        btnMoveUp.Enabled = False
        btnMoveDown.Enabled = False
    End Sub

    ''' <summary>
    ''' Works out which edit buttons are usable for the current selection. Add is always available;
    ''' Delete and Edit need a selection. The move buttons follow the same gap rule that
    ''' MoveSelectedItems uses.
    ''' </summary>
    Private Sub EnableEditControls()
        Dim SelectedItemCount As Integer
        Dim ItemsCount As Integer
        Dim hasSelectedItems As Boolean

        Dim SelectedIndices As ListView.SelectedIndexCollection

        SelectedIndices = lvAccounts.SelectedIndices

        SelectedItemCount = SelectedIndices.Count
        ItemsCount = lvAccounts.Items.Count

        hasSelectedItems = (SelectedItemCount > 0)

        btnAddAccount.Enabled = True
        btnDeleteAccount.Enabled = hasSelectedItems
        btnEditAccount.Enabled = hasSelectedItems

        'For Moving
        If (SelectedItemCount = 0) OrElse (SelectedItemCount = ItemsCount) Then
            btnMoveUp.Enabled = False
            btnMoveDown.Enabled = False
        Else
            'Moving up will not work if the selection contains the first item, and moving down if it contains the last.
            If (SelectedIndices(SelectedItemCount - 1) - SelectedIndices(0)) <> (SelectedItemCount - 1) Then
                btnMoveUp.Enabled = True
                btnMoveDown.Enabled = True
            Else
                ' For a selection without gaps, each direction depends on the edge it touches. For
                ' example, with 5 rows and rows 0,1 selected, Up is off because the first index is
                ' 0, and Down is on because 1 < 4.
                btnMoveUp.Enabled = (SelectedIndices(0) > 0)
                btnMoveDown.Enabled = ((SelectedIndices(SelectedItemCount - 1) < (ItemsCount - 1)))
            End If
        End If

    End Sub
    ''' <summary>
    ''' The flag is flipped, and EnableColumnSort applies it.
    ''' </summary>
    Private Sub mnuDisableColumnSort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDisableColumnSort.Click
        disabledColumnSort = Not disabledColumnSort

        EnableColumnSort()
    End Sub

    Private Sub mnuSelectedItemsRemember_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectedItemsRemember.Click
        GlobalModule.SelectedItemsRemember = Not GlobalModule.SelectedItemsRemember
    End Sub

    ''' <summary>
    ''' Each section of Tools.ini becomes one menu item named after the section. The submenu is
    ''' cleared first, because this runs on every opening of the Tools menu and would otherwise add
    ''' duplicates.
    ''' </summary>
    Private Sub LoadToolMenuItems()
        Dim iniTools As IniFile
        Dim Sections As Section()
        Dim Section As Section
        Dim i As Integer
        Dim MenuItem As ToolStripMenuItem

        mnuOtherTools.DropDownItems.Clear()

        ' Tools.ini is read from the application's startup folder.
        iniTools = New IniFile(Application.StartupPath & "\Tools.ini")
        Sections = iniTools.GetSections()

        For i = 0 To Sections.Length - 1
            Section = Sections(i)
            MenuItem = New ToolStripMenuItem(Section.Name)
            MenuItem.ShowShortcutKeys = True
            ' The executable path is the section's ExeName under the Tools subfolder, and the
            ' arguments are passed as given. Any nonzero Unmanaged value, for example 1, marks the
            ' tool as unmanaged.
            MenuItem.Tag = New ToolProcess(Application.StartupPath & "\Tools\" & Section.ReadString("ExeName"), _
                                            Section.ReadString("Arguments"), (Section.ReadInteger("Unmanaged") <> 0))

            ' Add the click handler.
            AddHandler MenuItem.Click, AddressOf ToolMenuItems_Click

            ' Finally add it to the tool menu.
            mnuOtherTools.DropDownItems.Add(MenuItem)
        Next
    End Sub

    ''' <summary>
    ''' Only items built by LoadToolMenuItems are wired to this handler, so sender is one of those
    ''' menu items and its Tag holds the ToolProcess created there.
    ''' </summary>
    Private Sub ToolMenuItems_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim MenuItem As ToolStripMenuItem
        Dim ToolProcess As ToolProcess
        Dim Process As Process

        MenuItem = sender

        ToolProcess = MenuItem.Tag

        ' The tool is started before the managed check, so unmanaged tools run too; only the
        ' Process returned for a managed tool is kept.
        Process = ToolProcess.Start()

        ' Only managed tools are recorded in GlobalModule.ManagedTools; unmanaged ones are started
        ' and not tracked.
        If Not ToolProcess.IsUnmanaged Then
            ' Add it to the list of managed tools.
            GlobalModule.ManagedTools.Add(Process)
        End If
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        frmAbout.ShowDialog()
    End Sub

#End Region

#Region " Toolbar and Context Menu Click Events "

    ''' <summary>
    ''' Keeps the toolbar button, the main-menu item and the context-menu item showing the same
    ''' caption and image for either state. btnLoginControl2 shows its state through an image-list
    ''' key instead.
    ''' </summary>
    Private Sub SetLoginControlState(ByVal logining As Boolean)
        Dim Text As String
        Dim ImgBmp As Bitmap

        If logining Then
            Text = "停止登录"
            ImgBmp = My.Resources.Cancel
            btnLoginControl2.ImageKey = "Stop"
        Else
            Text = "开始登录"
            ImgBmp = My.Resources.Login
            btnLoginControl2.ImageKey = "Start"
        End If

        btnLoginControl.Text = Text
        btnLoginControl.Image = ImgBmp

        mnuLoginControl.Text = Text
        mnuLoginControl.Image = ImgBmp

        cmLoginControl.Text = Text
        cmLoginControl.Image = ImgBmp

        ' While a login is running, the enabled state is left alone so the stop action stays
        ' available. When idle, the login controls are enabled only if at least one account is
        ' selected.
        If Not logining Then
            Dim enabled = (lvAccounts.SelectedIndices.Count > 0)

            btnLoginControl.Enabled = enabled
            btnLoginControl2.Enabled = enabled
            mnuLoginControl.Enabled = enabled
            cmLoginControl.Enabled = enabled
        End If
    End Sub

#End Region

#Region " Top Buttons Events "

    ''' <summary>
    ''' The top buttons forward to the matching menu handlers, so both paths share one
    ''' implementation.
    ''' </summary>
    Private Sub btnAddAccount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddAccount.Click
        mnuAddAccount_Click(sender, e)
    End Sub

    Private Sub btnDeleteAccount_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDeleteAccount.Click
        mnuDeleteAccount_Click(sender, e)
    End Sub

    Private Sub btnEditAccount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditAccount.Click
        mnuEditAccount_Click(sender, e)
    End Sub

    Private Sub btnMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveUp.Click
        MoveSelectedItems(MoveToOptions.Up)
    End Sub

    Private Sub btnMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveDown.Click
        MoveSelectedItems(MoveToOptions.Down)
    End Sub

#End Region

#Region " Search Options Control Button Events "
    ''' <summary>
    ''' The search box is disabled while no field is checked, since no row could match.
    ''' </summary>
    Private Sub EnableSearch()
        Dim enabled As Boolean
        Dim itemCount As Integer

        If tcmNickname.Checked Then itemCount += 1
        If tcmQQNumber.Checked Then itemCount += 1
        If tcmBirthday.Checked Then itemCount += 1
        If tcmTeam.Checked Then itemCount += 1
        If tcmRemark.Checked Then itemCount += 1

        enabled = (itemCount > 0)

        cboSearch.Enabled = enabled
    End Sub

    ''' <summary>
    ''' One handler serves all five field options. It flips the clicked item's check itself and then
    ''' re-evaluates whether searching is possible.
    ''' </summary>
    Private Sub tcmSearchOption_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tcmQQNumber.Click, tcmNickname.Click, tcmBirthday.Click, tcmTeam.Click, tcmRemark.Click
        Dim menu As ToolStripMenuItem

        menu = sender

        menu.Checked = Not menu.Checked

        EnableSearch()
    End Sub
#End Region

#Region " Account List Search Control and Events "

    ''' <summary>
    ''' The box width is the form width minus a fixed margin that is larger while the second panel
    ''' is shown. For example, an 800-pixel-wide form gives 550 when the panel is collapsed and 360
    ''' when it is shown.
    ''' </summary>
    Private Sub ResizeSearchComboBoxWidth()
        If SptContainer.Panel2Collapsed Then
            cboSearch.Width = Me.Width - 250
        Else
            cboSearch.Width = Me.Width - 440
        End If
    End Sub

    ''' <summary>
    ''' Entering the box clears any text, including the placeholder written by cboSearch_Leave, and
    ''' restores the normal font and colour.
    ''' </summary>
    Private Sub cboSearch_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles cboSearch.Enter
        cboSearch.Text = String.Empty
        cboSearch.Font = New Font(cboSearch.Font, FontStyle.Regular)
        cboSearch.ForeColor = Color.FromKnownColor(Drawing.KnownColor.WindowText)
    End Sub

    ''' <summary>
    ''' On leaving, the box shows the grey italic placeholder text. Because cboSearch_Enter clears
    ''' it again, the placeholder is never searched for.
    ''' </summary>
    Private Sub cboSearch_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles cboSearch.Leave
        cboSearch.SelectedText = String.Empty
        cboSearch.Text = "账号搜索..."
        cboSearch.Font = New Font(cboSearch.Font, FontStyle.Italic)
        cboSearch.ForeColor = Color.DimGray
    End Sub

    ''' <summary>
    ''' Enter chooses the search mode from the modifier keys: Shift alone runs SearchNext, Alt alone
    ''' runs SearchAll, Shift+Alt runs SearchNextAll, and no modifier runs SearchFirst. Empty text
    ''' or an empty list does nothing. Escape returns focus to the list.
    ''' </summary>
    Private Sub cboSearch_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles cboSearch.KeyDown
        Dim searchText As String

        If e.KeyCode = Keys.Enter Then
            searchText = cboSearch.Text

            If Not String.IsNullOrEmpty(searchText) Then
                If lvAccounts.Items.Count = 0 Then Exit Sub

                If e.Shift AndAlso (Not e.Alt) Then
                    SearchNext(searchText)
                    Exit Sub
                End If

                If (Not e.Shift) AndAlso e.Alt Then
                    SearchAll(searchText)
                    Exit Sub
                End If

                If e.Shift AndAlso e.Alt Then
                    SearchNextAll(searchText)
                    Exit Sub
                End If

                SearchFirst(searchText)
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            lvAccounts.Focus()
        End If
    End Sub

    ''' <summary>
    ''' A row matches when any checked field contains the text as a substring, ignoring case. Every
    ''' matching row is selected. The earlier selection is cleared only when there is a match, so a
    ''' failed search leaves the selection as it was.
    ''' </summary>
    Private Sub SearchAll(ByVal searchText As String)
        Dim Account As Account
        Dim isFirst As Boolean

        isFirst = True

        For Each item As ListViewItem In lvAccounts.Items
            Account = Account.FromListItem(item)

            If (tcmNickname.Checked AndAlso (Account.Nickname.IndexOf(searchText, StringComparison.CurrentCultureIgnoreCase) <> -1)) OrElse _
                (tcmQQNumber.Checked AndAlso (Account.QQNumber.IndexOf(searchText, StringComparison.CurrentCultureIgnoreCase) <> -1)) OrElse _
                (tcmBirthday.Checked AndAlso (Account.Birthday.IndexOf(searchText, StringComparison.CurrentCultureIgnoreCase) <> -1)) OrElse _
                (tcmTeam.Checked AndAlso (Account.Team.IndexOf(searchText, StringComparison.CurrentCultureIgnoreCase) <> -1)) OrElse _
                (tcmRemark.Checked AndAlso (Account.Remark.IndexOf(searchText, StringComparison.CurrentCultureIgnoreCase) <> -1)) Then

                ' Select the first item, and don't do that for anyother matched items
                ' So this way you could easily switch from the first item to the other ones.
                If isFirst Then
                    isFirst = False

                    ' The earlier selection is cleared only at the first match, so each later
                    ' match is added to the selection instead of replacing it.
                    lvAccounts.SelectedIndices.Clear()

                    item.Selected = True
                    item.Focused = True
                    item.EnsureVisible()
                Else
                    ' Fallback
                    item.Selected = True
                End If
            End If
        Next

        ' Add the search text to the list if any item matched.
        If Not isFirst Then
            ' A history entry that differs only in case is removed before the text is reinserted
            ' at the top, so the list stays most-recent-first without duplicates. Exit For leaves
            ' the loop right after the removal, before the changed collection is enumerated again.
            For Each item As Object In cboSearch.Items
                If searchText.Equals(CStr(item), StringComparison.CurrentCultureIgnoreCase) Then
                    cboSearch.Items.Remove(item)

                    Exit For
                End If
            Next

            cboSearch.Items.Insert(0, searchText)
            ' Moving focus to the list also raises cboSearch_Leave, which puts the placeholder
            ' back into the box.
            lvAccounts.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Works like SearchAll, but scans only rows after the first selected row. For example, with
    ''' row 3 selected, the scan covers rows 4 to the end. There is no wrap to the top; if the
    ''' selection is on the last row, nothing is searched and nothing changes.
    ''' </summary>
    Private Sub SearchNextAll(ByVal searchText As String)
        Dim Account As Account
        Dim isFirst As Boolean
        Dim startIndex As Integer
        Dim item As ListViewItem

        isFirst = True
        startIndex = 0

        ' With no selection, the scan starts at row 0.
        If (lvAccounts.SelectedIndices.Count > 0) Then startIndex = lvAccounts.SelectedIndices(0) + 1

        If startIndex < lvAccounts.Items.Count Then
            For i = startIndex To lvAccounts.Items.Count - 1
                item = lvAccounts.Items(i)

                Account = Account.FromListItem(item)

                If (tcmNickname.Checked AndAlso (Account.Nickname.IndexOf(searchText, StringComparison.CurrentCultureIgnoreCase) <> -1)) OrElse _
                    (tcmQQNumber.Checked AndAlso (Account.QQNumber.IndexOf(searchText, StringComparison.CurrentCultureIgnoreCase) <> -1)) OrElse _
                    (tcmBirthday.Checked AndAlso (Account.Birthday.IndexOf(searchText, StringComparison.CurrentCultureIgnoreCase) <> -1)) OrElse _
                    (tcmTeam.Checked AndAlso (Account.Team.IndexOf(searchText, StringComparison.CurrentCultureIgnoreCase) <> -1)) OrElse _
                    (tcmRemark.Checked AndAlso (Account.Remark.IndexOf(searchText, StringComparison.CurrentCultureIgnoreCase) <> -1)) Then

                    ' Select the first item, and don't do that for anyother matched items
                    ' So this way you could easily switch from the first item to the other ones.
                    If isFirst Then
                        isFirst = False

                        lvAccounts.SelectedIndices.Clear()

                        item.Selected = True
                        item.Focused = True
                        item.EnsureVisible()
                    Else
                        ' Fallback
                        item.Selected = True
                    End If
                End If
            Next
        End If

        ' Add the search text to the list if any item matched.
        If Not isFirst Then
            For Each Obj As Object In cboSearch.Items
                If searchText.Equals(CStr(Obj), StringComparison.CurrentCultureIgnoreCase) Then
                    cboSearch.Items.Remove(Obj)
                    Exit For
                End If
            Next

            cboSearch.Items.Insert(0, searchText)
            lvAccounts.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Scans from the top and selects only the first matching row. The matching rule and the
    ''' history update are the same as in SearchAll.
    ''' </summary>
    Private Sub SearchFirst(ByVal searchText As String)
        Dim FirstItem As ListViewItem = Nothing
        Dim Account As Account

        For Each item As ListViewItem In lvAccounts.Items
            Account = Account.FromListItem(item)

            If (tcmNickname.Checked AndAlso (Account.Nickname.IndexOf(searchText, StringComparison.CurrentCultureIgnoreCase) <> -1)) OrElse _
                (tcmQQNumber.Checked AndAlso (Account.QQNumber.IndexOf(searchText, StringComparison.CurrentCultureIgnoreCase) <> -1)) OrElse _
                (tcmBirthday.Checked AndAlso (Account.Birthday.IndexOf(searchText, StringComparison.CurrentCultureIgnoreCase) <> -1)) OrElse _
                (tcmTeam.Checked AndAlso (Account.Team.IndexOf(searchText, StringComparison.CurrentCultureIgnoreCase) <> -1)) OrElse _
                (tcmRemark.Checked AndAlso (Account.Remark.IndexOf(searchText, StringComparison.CurrentCultureIgnoreCase) <> -1)) Then

                FirstItem = item

                Exit For
            End If
        Next

        If FirstItem IsNot Nothing Then
            lvAccounts.SelectedIndices.Clear()

            FirstItem.Focused = True
            ' The earlier selection is replaced by the single match, so repeating the search with
            ' Shift (SearchNext) continues from here.
            FirstItem.Selected = True

            FirstItem.EnsureVisible()

            For Each item As Object In cboSearch.Items
                If searchText.Equals(CStr(item), StringComparison.CurrentCultureIgnoreCase) Then
                    cboSearch.Items.Remove(item)
                    Exit For
                End If
            Next

            cboSearch.Items.Insert(0, searchText)
            lvAccounts.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Finds the next single match after the first selected row, without wrapping. For example,
    ''' with rows 2 and 5 selected, the scan starts at row 3. If no later row matches, the selection
    ''' and the history are left unchanged.
    ''' </summary>
    Private Sub SearchNext(ByVal searchText As String)
        Dim FirstItem As ListViewItem = Nothing
        Dim Account As Account
        Dim startIndex As Integer
        Dim item As ListViewItem

        startIndex = 0

        If (lvAccounts.SelectedIndices.Count > 0) Then startIndex = lvAccounts.SelectedIndices(0) + 1

        If startIndex < lvAccounts.Items.Count Then
            For i = startIndex To lvAccounts.Items.Count - 1
                item = lvAccounts.Items(i)

                Account = Account.FromListItem(item)

                If (tcmNickname.Checked AndAlso (Account.Nickname.IndexOf(searchText, StringComparison.CurrentCultureIgnoreCase) <> -1)) OrElse _
                    (tcmQQNumber.Checked AndAlso (Account.QQNumber.IndexOf(searchText, StringComparison.CurrentCultureIgnoreCase) <> -1)) OrElse _
                    (tcmBirthday.Checked AndAlso (Account.Birthday.IndexOf(searchText, StringComparison.CurrentCultureIgnoreCase) <> -1)) OrElse _
                    (tcmTeam.Checked AndAlso (Account.Team.IndexOf(searchText, StringComparison.CurrentCultureIgnoreCase) <> -1)) OrElse _
                    (tcmRemark.Checked AndAlso (Account.Remark.IndexOf(searchText, StringComparison.CurrentCultureIgnoreCase) <> -1)) Then

                    FirstItem = item

                    Exit For
                End If
            Next
        End If

        If FirstItem IsNot Nothing Then
            lvAccounts.SelectedIndices.Clear()

            FirstItem.Focused = True
            FirstItem.Selected = True

            FirstItem.EnsureVisible()

            For Each Obj As Object In cboSearch.Items
                If searchText.Equals(CStr(Obj), StringComparison.CurrentCultureIgnoreCase) Then
                    cboSearch.Items.Remove(Obj)
                    Exit For
                End If
            Next

            cboSearch.Items.Insert(0, searchText)
            lvAccounts.Focus()
        End If
    End Sub

#End Region

#Region " Account List Events "
    ''' <summary>
    ''' The panel button shares the menu item's toggle logic, including the icon, tooltip and
    ''' search-box width updates.
    ''' </summary>
    Private Sub btnLoginOptionBarControl_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLoginOptionBarControl.Click
        mnuLoginOptionPanel_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Recolours the whole list by starting at row 0.
    ''' </summary>
    Private Sub DrawItemsBackgroundColor()
        DrawItemsBackgroundColor(0)
    End Sub

    ''' <summary>
    ''' Colours each row from the date in its third column. The checks are made in priority order: a
    ''' birthday today unless IsToday also holds, then a birthday within the next few days, then the
    ''' special maximum date, then any other future date. Otherwise the row gets alternating
    ''' stripes. IsMaxDate must come before IsErrorDate, because that date also lies in the future
    ''' and would otherwise be coloured pink.
    ''' </summary>
    Private Sub DrawItemsBackgroundColor(ByVal startIndex As Integer)
        Dim Clr01 As Color
        Dim Clr02 As Color
        Dim Clr03 As Color
        Dim Clr04 As Color
        Dim Clr05 As Color
        Dim Clr06 As Color
        Dim i As Integer

        Dim Date1 As Date
        Dim Item As ListViewItem

        Clr01 = Color.White
        Clr02 = Color.WhiteSmoke
        Clr03 = Color.SeaGreen
        Clr04 = Color.PaleGoldenrod
        Clr05 = Color.Pink
        Clr06 = Color.DimGray

        ' Rows before startIndex keep their colours. Because the stripes depend on index parity, a
        ' caller must start at or before the first row whose index changed.
        For i = startIndex To (lvAccounts.Items.Count - 1)
            Item = lvAccounts.Items(i)

            Date1 = StringToDate(Item.SubItems(2).Text)

            If IsBirthday(Date1) AndAlso (Not IsToday(Date1)) Then
                Item.BackColor = Clr03
            ElseIf IsNearlyBirthday(Date1) Then
                Item.BackColor = Clr04
            ElseIf IsMaxDate(Date1) Then
                Item.BackColor = Clr06
            ElseIf IsErrorDate(Date1) Then
                Item.BackColor = Clr05
            Else
                ' Odd-indexed rows get WhiteSmoke and even-indexed rows get White, which produces
                ' the stripes.
                If (i Mod 2 <> 0) Then 'Make bg color of every other different. 
                    Item.BackColor = Clr02
                Else
                    Item.BackColor = Clr01
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' True only for year 9998, month 12, day 31; any time of day is ignored.
    ''' </summary>
    Private Function IsMaxDate(ByVal d As Date) As Boolean
        If d.Year <> 9998 OrElse d.Month <> 12 OrElse d.Day <> 31 Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' True when the date, without its time, is later than today. Today itself does not count as an
    ''' error.
    ''' </summary>
    Private Function IsErrorDate(ByVal d As Date) As Boolean
        Dim dateToday As Date

        dateToday = Now.Date

        Return (DateTime.Compare(dateToday, d.Date) < 0)
    End Function

    ''' <summary>
    ''' True when the month and day match today's and the year is not in the future. The year check
    ''' keeps future dates, which IsErrorDate colours pink, from being shown as birthdays.
    ''' </summary>
    Private Function IsBirthday(ByVal d As Date) As Boolean
        Dim dateToday As Date

        dateToday = Now.Date

        If d.Year > dateToday.Year Then
            Return False
        End If

        If dateToday.Month <> d.Month OrElse dateToday.Day <> d.Day Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' True when this year's anniversary is 1 to 3 days after today. For example, an anniversary 3
    ''' days ahead passes because today + 4 is later than it, while one 4 days ahead gives equal
    ''' dates and fails.
    ''' </summary>
    Private Function IsNearlyBirthday(ByVal d As Date) As Boolean
        Dim dateToday As Date
        Dim dateCompare As Date

        dateToday = Now.Date

        If d.Year > dateToday.Year Then
            Return False
        End If

        ' A birthday on a day that does not exist this year (29 February) is skipped.
        If d.Day > Date.DaysInMonth(dateToday.Year, d.Month) Then
            Return False
        End If

        ' The anniversary in the current year; the check above ensures this date exists.
        dateCompare = New Date(dateToday.Year, d.Month, d.Day)

        ' An anniversary that is today or already past this year is not "nearly", which leaves
        ' today's case to IsBirthday.
        If DateTime.Compare(dateCompare, dateToday) <= 0 Then
            Return False
        End If

        ' Change the number to adjust the number of days in advance before the birthday.
        Return (DateTime.Compare(dateToday.AddDays(4), dateCompare) > 0)
    End Function

    ''' <summary>
    ''' Sets every row to plain white, removing both the stripes and the date highlights.
    ''' </summary>
    Private Sub ClearItemsBackgroundColor()
        Dim i As Integer

        For i = 0 To lvAccounts.Items.Count - 1
            lvAccounts.Items(i).BackColor = Color.White
        Next
    End Sub
#End Region

#Region " ListView Column Click Events "

    Private Sub lvAccounts_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvAccounts.ColumnClick
        ' Sorting is off while the header is non-clickable, which Mono still reports clicks from.
        If lvAccounts.HeaderStyle = ColumnHeaderStyle.Nonclickable Then Exit Sub
        ' Static locals keep the last sorted column and direction between clicks. Clicking the
        ' same column again flips the direction; a new column starts with False.
        Static objSortCol As Integer = -1
        Static sortOrder As Boolean = False

        If objSortCol = e.Column Then
            sortOrder = Not sortOrder
        Else
            objSortCol = e.Column
            sortOrder = False
        End If

        ' Columns 0 and 3 sort as text, column 1 as digits and column 2 as dates. Clicking any
        ' other column sets no sorter, although the later steps still run.
        Select Case e.Column
            Case 0, 3
                lvAccounts.ListViewItemSorter = New TextSorter(e.Column, sortOrder)
            Case 1
                lvAccounts.ListViewItemSorter = New DigitSorter(e.Column, sortOrder)
            Case 2
                lvAccounts.ListViewItemSorter = New DateSorter(e.Column, sortOrder)
        End Select

        ' Setting ListViewItemSorter sorts the list at once. Clearing it afterwards keeps the
        ' sorted order fixed, so rows inserted later, such as by MoveSelectedItems, are not
        ' re-sorted and stay where they are placed.
        lvAccounts.ListViewItemSorter = Nothing

        ' A sort changes the stored row order, so it counts as a change. The rows are recoloured
        ' because their index parity has shifted.
        listChanged = True
        DrawItemsBackgroundColor()
    End Sub

#End Region

End Class
