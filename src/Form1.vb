Imports System.IO

Public Class Form1

    'all groups of the loaded ini file
    Public Shared m_groups As New Dictionary(Of String, Group)

    Private m_noGroupName As String = ""
    Private m_iniFile As String = ""

    'The group when no group name is specified, "" is usually an error
    Private m_noGroup As Group = New Group
    Private m_tables As New Dictionary(Of String, Table)
    Private m_currentGroup As Group = Nothing
    Private m_currentTable As Table = Nothing

    'false while the grid is filled from code, so its events are not taken as edits
    Private m_dataGridReady As Boolean = False

    'used to remember last valued, during edit events.
    Private m_lastCol0 As String = ""

    'true if there are unsaved changes
    Private m_changed As Boolean = False

    'ask to save unsaved changes before closing
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing stops only when the user picks Cancel in the save prompt.
        If Not checkSave() Then
            e.Cancel = True
        End If
    End Sub

    'load the form, initialize controls
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' With the debug box hidden, the form is shortened to end just below the status box,
        ' leaving a bottom margin equal to the list's top offset. Example: status bottom 592 plus
        ' top 32 is 624, plus the caption height and border width.
        m_debug.Hide()
        If Not m_debug.Visible Then
            Dim borderWidth = SystemInformation.FrameBorderSize.Width
            Dim capHeight = SystemInformation.CaptionHeight
            Dim fromBottom = capHeight + borderWidth
            Dim top = m_groupList.Top
            Dim wantedHeight = fromBottom + m_status.Bottom + top
            Me.Height = wantedHeight
        End If
    End Sub

    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Dim top = m_groupList.Top
        ' The right margin is made equal to the list's top offset.
        m_dataGrid.Width = ClientRectangle.Right - top - m_dataGrid.Left
        m_description.Width = m_dataGrid.Right - m_description.Left

        m_saveButton.Left = m_dataGrid.Right - m_saveButton.Width
        m_status.Width = m_saveButton.Left - top - m_status.Left
    End Sub

    'load the initial file after the form is fully loaded.
    Private Sub Form1_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim args = CommandLine.getArgs()
        Dim ini = CommandLine.getValue(args, "ini")
        ' Known options are removed so that whatever is left is reported as unknown.
        args.Remove("ini")
        Dim title = CommandLine.getValue(args, "title")
        args.Remove("title")
        If title <> "" Then
            Me.Text = title
        End If

        m_noGroupName = CommandLine.getValue(args, "nogroupname")
        If m_noGroupName = "" Then
            m_noGroupName = "General Settings"
        End If
        args.Remove("nogroupname")

        Dim unknown = ""
        For Each kv In args
            unknown += kv.Key + "=" + kv.Value + vbCrLf
        Next
        If unknown.Length > 0 Then
            unknown = unknown.Insert(0, "Unknown command line options:" + vbCrLf)
            MessageBox.Show(unknown)
        End If
        loadIni(ini)
    End Sub

    'loads an inifile and displayes it in the UI
    Private Sub loadIni(ByVal fileName As String)
        ' Unsaved edits are offered for saving before anything is cleared. An empty name keeps the
        ' current contents.
        If Not checkSave() Then
            Return
        End If
        If fileName = "" Then
            Return
        End If


        'close the datagrid, clear the list and reset loaded files

        m_dataGrid.Rows.Clear()
        m_groupList.Items.Clear()
        m_noGroup = New Group
        m_groups = New Dictionary(Of String, Group)
        m_tables = New Dictionary(Of String, Table)
        m_currentTable = Nothing

        'set change flag to false
        m_changed = False

        m_iniFile = fileName


        'open file, exit on error
        Dim file As StreamReader
        Try
            file = System.IO.File.OpenText(fileName)
        Catch ex As Exception
            m_description.Text = "Error: " + ex.Message
            Return
        End Try

        Dim rowComment As String = ""
        Dim rowFormat As String = ""
        ' Keys before the first header go into m_noGroup, which has an empty name and is listed as
        ' m_noGroupName.
        Dim currentGroup As Group = m_noGroup
        currentGroup.name = ""
        ' Filling the grid raises CellValueChanged. This flag stays False until the grid is
        ' filled, so loading is not counted as a change.
        m_dataGridReady = False
        Do While file.Peek() <> -1
            Dim line = file.ReadLine()

            If line.Length > 0 Then
                Dim first = line.Chars(0)
                If first = "["c Then
                    'if first char is [ then begin new group
                    line = line.Trim()
                    currentGroup = New Group
                    ' The trimmed header is assumed to end in "]": "[Main]" gives "Main", and
                    ' whatever the last character is gets dropped.
                    currentGroup.name = line.Substring(1, line.Length - 2)
                    ' A repeated section name replaces the earlier group in m_groups, but both
                    ' names are still added to the list.
                    m_groups(currentGroup.name) = currentGroup
                    ' Comment lines gathered since the last key become the group's description.
                    currentGroup.comment = rowComment
                    rowComment = ""

                    Dim groupName As String = currentGroup.name
                    Dim parsedTable = False
                    Dim tableName As String = ""
                    ' A "format:" comment before a header makes that section a one-group table
                    ' under its own name. Any key or empty line clears rowFormat, so only comment
                    ' lines may come between the two.
                    If rowFormat <> "" Then
                        If Not m_tables.ContainsKey(groupName) Then
                            m_tables(groupName) = New Table
                            m_tables(groupName).name = groupName
                            m_tables(groupName).singleGroup = currentGroup
                            m_tables(groupName).singleGroupFormat = rowFormat
                        End If
                        rowFormat = ""
                    Else
                        ' When the name is read as a table row, the group is listed under its
                        ' table's name instead of its own. Only the first group of each table adds
                        ' the table to the list.
                        parsedTable = Table.parseTableRow(groupName, tableName, 0)
                        If parsedTable Then
                            If Not m_tables.ContainsKey(tableName) Then
                                m_tables(tableName) = New Table
                                m_tables(tableName).name = tableName
                                m_groupList.Items.Add(tableName)
                            End If
                            Dim tab = m_tables(tableName)
                            tab.addGroup(currentGroup)
                            'add matchng group to tablecollectoin
                        End If
                    End If

                    If Not parsedTable Then
                        m_groupList.Items.Add(groupName)
                    End If
                ElseIf first = ";"c Then
                    'if first char is ; then comment
                    If rowComment <> "" Then
                        rowComment += vbCrLf
                    End If
                    rowComment += line.Substring(1)
                    If (line.Substring(1).StartsWith("format: ")) Then
                        ' The line is ";format: a,b", so Substring(8) starts on the space after
                        ' the colon (" a,b") and Trim leaves "a,b".
                        rowFormat = line.Substring(8).Trim()
                    End If
                Else
                    'if neither add to current group
                    If currentGroup Is Nothing Then
                        Continue Do
                    End If
                    Dim split = Strings.Split(line, "=", 2)
                    Dim key = split(0)
                    If split.Length = 2 Then
                        Dim value = split(1)
                        currentGroup.addValue(key, value, rowComment)
                        rowComment = ""
                        rowFormat = ""
                    Else
                        ' Lines without "=" are stored under a key starting with "=", which
                        ' showGroup skips, so they stay in the group but never appear in the grid.
                        currentGroup.addValue("=" + line, "", rowComment)
                        rowComment = ""
                        rowFormat = ""
                    End If
                End If

            Else
                'empty line, add a blank entry to the current group
                currentGroup.addValue("=", "", rowComment)
                rowComment = ""
                rowFormat = ""
            End If
        Loop

        ' Columns are worked out only after every group has been added, so they cover all rows of
        ' each table.
        For Each t In m_tables.Values
            t.calcColumns()
        Next

        'insert blank group name at the start if required
        If Not m_noGroup.isEmpty Then
            ' Inserted at index 0 after all other names. The selection handler relies on this
            ' position.
            m_groupList.Items.Insert(0, m_noGroupName)
        End If

        'load first group into datagrid,
        'if no groups then load blank group: for error state
        If m_groups.Count > 0 Then
            If m_noGroup.isEmpty Then
                ' Selecting the first entry shows it as the list's selection handler does, table or
                ' group.
                m_groupList.SelectedIndex = 0
            Else
                showGroup(m_noGroup)
            End If
        Else
            showGroup(m_noGroup)
        End If
        'dataGrid is edited by user, with groups populating
        m_dataGridReady = True
        file.Close()
        m_status.Text = "Showing " + m_iniFile
    End Sub

    'saves an inifile from the datagrid
    Private Sub saveIni(ByVal fileName As String)
        If fileName = "" Then
            m_description.Text = "Error: No filename set"
            Return
        End If
        On Error GoTo ErrorHandler

        'set changed flag
        m_changed = False


        ' Everything is written to a ".temp" file first. The original is removed only after that
        ' file has been written and closed.
        Dim tempFile As String = fileName + ".temp"
        ' File.Delete does nothing when the file is missing, so this only clears a temp file left
        ' from an earlier save.
        System.IO.File.Delete(tempFile)
        Dim file As StreamWriter = System.IO.File.CreateText(tempFile)
        m_dataGridReady = False

        Dim savedTables As New List(Of String)
        Dim tableName As String = ""
        'write files out, sort of
        file.Write(m_noGroup.ToIniString)
        For Each kvGroup In m_groups
            Dim groupName = kvGroup.Key
            Dim ignoreIndex As Integer = 0
            ' Each table is written once, at the point where the first of its groups is met. Its
            ' other groups are skipped here.
            If Table.parseTableRow(groupName, tableName, ignoreIndex) Then
                If Not savedTables.Contains(tableName) Then
                    file.Write(m_tables(tableName).ToIniString)
                    savedTables.Add(tableName)
                End If
            Else
                file.Write(kvGroup.Value.ToIniString)
            End If
        Next
        m_dataGridReady = True

        file.Close()
        System.IO.File.Delete(fileName)
        System.IO.File.Move(tempFile, fileName)

        m_description.Text = "Configuration saved"
        Return
ErrorHandler:
        m_dataGridReady = True
        ' Nothing was saved, so the changes still count as unsaved.
        m_changed = True
        ' file is Nothing if CreateText itself failed.
        If file IsNot Nothing Then
            file.Close()
        End If
        MessageBox.Show("Error saving: " + Err().Description)
        Return
    End Sub

    'shows the group or table selected in the list
    Private Sub m_groupList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_groupList.SelectedIndexChanged
        If m_groupList.SelectedItem Is Nothing Then
            Return
        End If
        Dim groupName As String = m_groupList.SelectedItem.ToString()
        m_currentGroup = Nothing
        m_currentTable = Nothing
        ' Tables are checked first, because numbered groups are listed only under their table
        ' name.
        If m_tables.ContainsKey(groupName) Then
            showTable(groupName)
        ElseIf m_groupList.SelectedIndex = 0 And Not m_noGroup.isEmpty Then
            showGroup(m_noGroup)
        Else
            showGroup(groupName)
        End If
    End Sub

    'shows a DataGrid when a group name in GroupBox is selected
    Private Sub showGroup(ByVal name As String)
        showGroup(m_groups(name))
    End Sub

    Private Sub showGroup(ByVal g As Group)
        m_dataGridReady = False
        m_currentGroup = g
        Dim rowIndex As Integer = 0

        If g.name <> "" Then
            m_gridLabel.Text = "[" + g.name + "]"
        Else
            m_gridLabel.Text = ""
        End If

        m_dataGrid.Columns.Clear()
        m_dataGrid.Columns.Add("Name", "Name")
        m_dataGrid.Columns.Add("Value", "Value")
        m_dataGrid.Rows.Clear()

        'add contents
        For Each key In g.keys
            If key.Length = 0 Then
                Continue For
            End If

            If key.Chars(0) = "="c Then
                Continue For
            End If

            rowIndex = m_dataGrid.Rows.Add()
            m_dataGrid.Rows(rowIndex).Cells(0).Value = key
            m_dataGrid.Rows(rowIndex).Cells(1).Value = g.getValue(key)
        Next
        m_dataGrid.AutoResizeColumns()
        ' Mono entered the first cell while its row was still empty; with no current cell, clicking
        ' a cell enters it anew and remembers its name.
        m_dataGrid.CurrentCell = Nothing
        m_description.Text = g.comment
        m_dataGridReady = True
    End Sub

    Private Sub showTable(ByVal name As String)
        m_dataGridReady = False
        Dim table = m_tables(name)
        m_currentTable = table
        Dim rowIndex As Integer = 0

        '[g.name] dif for table
        m_gridLabel.Text = "[" + table.name
        If table.singleGroupFormat = "" Then
            ' "#" marks a table made from numbered groups rather than a single formatted section.
            m_gridLabel.Text += "#"
        End If
        m_gridLabel.Text += "]"


        m_dataGrid.Rows.Clear()
        m_dataGrid.Columns.Clear()

        For Each col In table.columns
            m_dataGrid.Columns.Add(col, col)
        Next

        'only for a single table row
        If table.singleGroupFormat <> "" Then
            For Each key In table.singleGroup.keys
                If key.Length = 0 Then
                    Continue For
                End If
                If key.Chars(0) = "="c Then
                    Continue For
                End If

                rowIndex = m_dataGrid.Rows.Add()
                m_dataGrid.Rows(rowIndex).Cells(0).Value = key
                ' The value is split on commas into columns 1 onward. Column 0 holds the key.
                Dim values = Split(table.singleGroup.getValue(key), ",")
                ' Extra values beyond the columns are not shown. Example: "a,b,c" with three
                ' columns fills only columns 1 and 2.
                Dim lim = Math.Min(values.Count, table.columns.Count - 1)
                For i = 1 To lim
                    m_dataGrid.Rows(rowIndex).Cells(i).Value = values(i - 1)
                Next
            Next
        Else
            'create rows
            For Each g In table.getGroups()

                rowIndex = m_dataGrid.Rows.Add()
                'assign subkey value for the group
                m_dataGrid.Rows(rowIndex).Cells(0).Value = g.name

                For Each key In g.keys
                    ' Keys with no matching column are left out of the row.
                    If m_dataGrid.Columns.Contains(key) Then
                        m_dataGrid.Rows(rowIndex).Cells(key).Value = g.getValue(key)
                    End If

                Next

            Next
        End If

        m_dataGrid.AutoResizeColumns()
        m_dataGrid.CurrentCell = Nothing
        m_description.Text = table.comment
        m_dataGridReady = True
    End Sub

    'shows the description of the entry whose cell is entered
    Private Sub m_dataGrid_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles m_dataGrid.CellEnter
        ' The name in column 0 is remembered on entry so a later edit can rename from the old
        ' name. It stays Nothing or "" on a new row.
        m_lastCol0 = ""
        If m_currentGroup Is Nothing And m_currentTable Is Nothing Then Return
        Dim g As Group
        Dim key As String
        If m_currentGroup IsNot Nothing Then
            g = m_currentGroup
            key = m_dataGrid.Rows(e.RowIndex).Cells(0).Value
            m_lastCol0 = key
        ElseIf m_currentTable.singleGroupFormat <> "" Then
            g = m_currentTable.singleGroup
            key = m_dataGrid.Rows(e.RowIndex).Cells(0).Value
            m_lastCol0 = key
        Else
            If e.ColumnIndex = 0 Then
                Dim groupKey As Object
                groupKey = m_dataGrid.Rows(e.RowIndex).Cells(0).Value
                m_lastCol0 = groupKey
                If groupKey Is Nothing Then
                    Return
                End If

                If m_groups.ContainsKey(groupKey) Then
                    m_description.Text = m_groups(groupKey).comment
                End If
                Return
            End If
            ' Column descriptions for a multi-group table come from the first group's comment for
            ' that key.
            g = m_currentTable.firstGroup()
            key = m_dataGrid.Columns(e.ColumnIndex).Name
        End If

        If key IsNot Nothing Then
            m_description.Text = g.getComment(key)
        Else
            m_description.Text = ""
        End If
    End Sub

    'responds to a value being changed by the user
    Private Sub m_dataGrid_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles m_dataGrid.CellValueChanged
        ' Ignores changes made while the grid is filled from code.
        If m_dataGridReady = False Then
            Return
        End If

        'set flag to "Changes made"
        m_changed = True


        ' Clears the red colour a previous cellError may have set on this cell.
        m_dataGrid.CurrentCell.Style.ForeColor = Color.Black
        m_status.Text = ""
        ' EditedFormattedValue is what was typed: Mono reads the cells of the new (*) row as empty
        ' until its edit has ended.
        If m_currentTable Is Nothing Then

            Dim value As String = m_dataGrid.Rows(e.RowIndex).Cells(1).EditedFormattedValue
            Dim key As String = m_dataGrid.Rows(e.RowIndex).Cells(0).EditedFormattedValue
            If e.ColumnIndex = 1 Then
                If key <> "" Then
                    m_currentGroup.changeValue(key, value)
                End If

            End If

            If e.ColumnIndex = 0 Then
                If key <> "" Then
                    ' m_lastCol0 holds the name from CellEnter or from the last rename, so changeKey
                    ' can find the entry to rename.
                    m_currentGroup.changeKey(m_lastCol0, key)
                    m_lastCol0 = key
                End If
            End If

            Return
        End If

        Dim cellvalue As String = m_dataGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).EditedFormattedValue

        If m_currentTable.singleGroupFormat <> "" Then

            'change the valuelist entry with the matchng name
            If e.ColumnIndex = 0 Then
                ' Nothing compares equal to "" here, so an empty remembered name means a new row,
                ' and it is added rather than renamed.
                If m_lastCol0 = "" Then
                    m_lastCol0 = cellvalue
                    m_currentTable.singleGroup.addValue(cellvalue, "", "")
                Else
                    m_currentTable.changeRowName(m_lastCol0, cellvalue)
                    m_lastCol0 = cellvalue
                End If
            Else
                Dim groupName As String = m_dataGrid.Rows(e.RowIndex).Cells(0).Value
                Dim subName As String = m_dataGrid.Columns(e.ColumnIndex).Name
                If groupName <> "" Then
                    Dim err = m_currentTable.changeValue(groupName, subName, cellvalue)
                    If err <> "" Then
                        cellError(err)
                    End If
                End If
            End If
            Return
        End If

        'if cellvale is the top left cell then change the group name
        'else set the value in currentGroup
        If e.ColumnIndex = 0 Then
            ' A name that is taken is refused and the old one put back, as adding or renaming onto
            ' it would drop one of the two groups.
            If cellvalue <> m_lastCol0 AndAlso m_groups.ContainsKey(cellvalue) Then
                m_dataGrid.Rows(e.RowIndex).Cells(0).Value = m_lastCol0
                cellError("Error: group: " & cellvalue & " already exists")
                Return
            End If
            'if lastcolo0 empty then add a group
            '  otherwise rename the top colulmn entry to lastcolo0.
            '  its a new value so add
            If m_lastCol0 = "" Then
                Dim g = New Group
                m_lastCol0 = cellvalue
                g.name = cellvalue
                m_groups(cellvalue) = g
                Dim err = m_currentTable.addGroup(g)
                If err <> "" Then
                    cellError(err)
                End If
            Else
                ' The dictionary is rebuilt so the group is stored under its new name. A plain
                ' rename of the Group would leave the old key.
                m_groups(m_lastCol0).name = cellvalue
                Dim groups As New Dictionary(Of String, Group)
                For Each kv In m_groups
                    If kv.Key <> m_lastCol0 Then
                        groups.Item(kv.Key) = kv.Value
                    Else
                        groups.Item(cellvalue) = kv.Value
                    End If
                Next
                m_groups = groups
                m_currentTable.changeRowName(m_lastCol0, cellvalue)
                m_lastCol0 = cellvalue
            End If


        Else

            Dim key As String = m_dataGrid.Rows(e.RowIndex).Cells(0).Value
            Dim subkey As String = m_dataGrid.Columns(e.ColumnIndex).Name
            If key IsNot Nothing Then
                Dim err = m_currentTable.changeValue(key, subkey, cellvalue)
                If err <> "" Then
                    m_status.Text = err
                End If
            End If

        End If


    End Sub

    Private Sub m_dataGrid_UserAddedRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) Handles m_dataGrid.UserAddedRow
    End Sub

    'responds to a value being deleted by the user
    Private Sub m_dataGrid_UserDeletedRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) Handles m_dataGrid.UserDeletedRow
        ' An empty row (the new * row that Mono drops) holds nothing to remove.
        If CStr(e.Row.Cells(0).Value) = "" Then Return
        'set dirty flag
        m_changed = True

        If m_currentTable Is Nothing Then
            Dim key As String = e.Row.Cells(0).Value
            m_currentGroup.removeKey(key)
        Else
            Dim key = e.Row.Cells(0).Value
            m_currentTable.removeGroup(key)
        End If


    End Sub

    'Mono's Delete key removes the selected rows without raising UserDeletedRow, which .NET's raises itself
    Private Sub m_dataGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles m_dataGrid.KeyDown
        If e.KeyCode <> Keys.Delete OrElse Type.GetType("Mono.Runtime") Is Nothing Then Return
        For Each row As DataGridViewRow In m_dataGrid.SelectedRows
            If Not row.IsNewRow Then m_dataGrid_UserDeletedRow(sender, New DataGridViewRowEventArgs(row))
        Next
    End Sub

    Private Sub cellError(ByVal msg As String)
        m_status.Text = msg
        m_dataGrid.CurrentCell.Style.ForeColor = Color.Red
    End Sub

    'Saves the changes to disk
    Private Sub m_saveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_saveButton.Click
        ' Commits the cell being edited so its change is applied before writing.
        m_dataGrid.EndEdit()

        saveIni(m_iniFile)
        Dim selectedText As String = ""
        If m_groupList.SelectedItem IsNot Nothing Then
            selectedText = m_groupList.SelectedItem.ToString()
        End If

        ' The file is reloaded from disk, then the list entry starting with the old text is
        ' selected again. -1 clears the selection.
        loadIni(m_iniFile)

        m_groupList.SelectedIndex = m_groupList.FindString(selectedText)
    End Sub

    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        m_saveButton_Click(sender, e)
    End Sub

    'show a open file dialog and loads chosen inifile
    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        If Not checkSave() Then
            Return
        End If

        ' Command-line title and group name apply only to the file given at start-up.
        m_noGroupName = "General Settings"
        Me.Text = "Ini Editor"
        With OpenFileDialog1
            .Filter = "Ini Files (*.ini)|*.ini|All Files|*.*"

            If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                loadIni(.FileName)
            End If
        End With

    End Sub

    Private Sub SaveAsItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsItem.Click
        m_dataGrid.EndEdit()
        With SaveFileDialog1
            .Filter = "Ini Files (*.ini)|*.ini|All Files|*.*"

            If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                saveIni(.FileName)
                loadIni(.FileName)
            End If
        End With

    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Close()

    End Sub

    'inform the user that there are unsaved changes
    Private Function checkSave() As Boolean
        ' An edit still open in the grid counts as a change before asking.
        m_dataGrid.EndEdit()
        If Not m_changed Then
            Return True
        End If
        Dim response = MessageBox.Show("Do you want to save changes?", "Save Changes", MessageBoxButtons.YesNoCancel)
        Select Case response
            Case Windows.Forms.DialogResult.Yes
                saveIni(m_iniFile)
                ' A failed save leaves the changes unsaved, and the action stops.
                Return Not m_changed

            Case Windows.Forms.DialogResult.No
                Return True

            Case Windows.Forms.DialogResult.Cancel
                m_status.Text = "Action cancelled"
                Return False
            Case Else
                Return Nothing
        End Select

    End Function

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        MessageBox.Show("A Graphical User Interface for editing ini files." + vbCrLf + vbCrLf + "www.vendor.example")
    End Sub
End Class
