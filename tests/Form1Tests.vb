' The program's jobs, driven through Form1 and its grid as a user drives them under Mono.
Public Class Form1Tests
    Implements IDisposable

    Const Sample As String =
        ";top comment" & vbLf & "top1=a" & vbLf & "top2=b" & vbLf & vbLf &
        ";the main section" & vbLf & "[Main]" & vbLf & "name=hello" & vbLf & ";size comment" & vbLf & "size=10" & vbLf & vbLf &
        "[Row1]" & vbLf & "x=1" & vbLf & "y=2" & vbLf & "[Row2]" & vbLf & "x=3" & vbLf & "y=4" & vbLf & vbLf &
        ";format: Name=x,y" & vbLf & "[Points]" & vbLf & "p1=1,2" & vbLf & "p2=3,4" & vbLf

    ReadOnly m_form As New Form1
    ReadOnly m_file As String = Path.GetTempFileName()
    ReadOnly m_errors As New List(Of String)
    ''' <summary>
    ''' Ticks on the UI thread even while a modal dialog runs its own message loop, so CloseDialogs
    ''' can close the dialog and let the call that opened it return.
    ''' </summary>
    WithEvents m_dialogCloser As New Timer With {.Interval = 100, .Enabled = True}

    ''' <summary>
    ''' Routing Application.ThreadException to RecordError means an exception in a form event
    ''' handler is collected for Dispose to report. Show plus DoEvents lets the form finish loading
    ''' before any test touches its controls.
    ''' </summary>
    Public Sub New()
        AddHandler Application.ThreadException, AddressOf RecordError
        m_form.Show()
        Application.DoEvents()
    End Sub

    ' What an event handler throws, and any message box, which would wait for a click, fail the test.
    Private Sub RecordError(ByVal sender As Object, ByVal e As Threading.ThreadExceptionEventArgs)
        m_errors.Add(e.Exception.ToString())
    End Sub

    Private Sub CloseDialogs() Handles m_dialogCloser.Tick
        ' ToList takes a copy first, because closing a dialog changes Application.OpenForms during
        ' the loop.
        For Each dialog In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).ToList()
            ' The dialog's control texts are recorded so a failure names the message. Tests that
            ' expect a dialog remove these entries themselves.
            m_errors.Add("Dialog: " & String.Join(" ", dialog.Controls.Cast(Of Control).Select(Function(c) c.Text)))
            dialog.Close()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        RemoveHandler Application.ThreadException, AddressOf RecordError
        m_dialogCloser.Dispose()
        m_form.Dispose()
        File.Delete(m_file)
        ' The assertion comes after the cleanup, so a failing test still releases the form and
        ' deletes the temporary file.
        Assert.Empty(m_errors)
    End Sub

    ' Opens the file, as the start and File > Open.. do.
    Private Sub Open(ByVal fileName As String)
        ' loadIni is private, so it is reached through reflection. An exception it throws arrives
        ' wrapped in TargetInvocationException.
        GetType(Form1).GetMethod("loadIni", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(m_form, {fileName})
    End Sub

    Private Sub LoadText(ByVal text As String)
        File.WriteAllText(m_file, text)
        Open(m_file)
    End Sub

    Private Sub SelectEntry(ByVal entry As String)
        m_form.m_groupList.SelectedItem = entry
    End Sub

    ' Types the text into a cell and ends the edit, as clicking the cell, typing and Return do.
    Private Sub Edit(ByVal row As Integer, ByVal col As Integer, ByVal text As String)
        m_form.m_dataGrid.CurrentCell = m_form.m_dataGrid.Rows(row).Cells(col)
        m_form.m_dataGrid.BeginEdit(True)
        ' BeginEdit(True) selects the cell's text, so setting the editing control's text replaces
        ' the old value, and EndEdit commits it through the grid's normal change events.
        m_form.m_dataGrid.EditingControl.Text = text
        m_form.m_dataGrid.EndEdit()
    End Sub

    ' Selects a row by its header and presses the Delete key.
    Private Sub Delete(ByVal row As Integer)
        m_form.m_dataGrid.ClearSelection()
        m_form.m_dataGrid.Rows(row).Selected = True
        ' OnKeyDown is protected, so reflection is used to let the grid's own Delete handling
        ' remove the selected row, as the keyboard would.
        GetType(DataGridView).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(m_form.m_dataGrid, {New KeyEventArgs(Keys.Delete)})
    End Sub

    Private Function SaveAndRead() As String
        m_form.m_saveButton.PerformClick()
        ' Line endings are normalised so the result can be compared with Sample, which uses vbLf
        ' only.
        Return File.ReadAllText(m_file).Replace(vbCrLf, vbLf)
    End Function

    Private Function Column(ByVal col As Integer) As String()
        ' The grid's blank new row is skipped. An empty cell gives Nothing, which the taken-name
        ' test expects.
        Return (From r As DataGridViewRow In m_form.m_dataGrid.Rows Where Not r.IsNewRow Select CStr(r.Cells(col).Value)).ToArray()
    End Function

    <Fact>
    Public Sub StartListsSectionsAndShowsTheFirst()
        LoadText(Sample)

        ' Row1 and Row2 appear together as one "Row" entry, and the keys before any section are
        ' listed under "General Settings".
        Assert.Equal({"General Settings", "Main", "Row", "Points"}, m_form.m_groupList.Items.Cast(Of String).ToArray())
        Assert.Equal({"top1", "top2"}, Column(0))
        Assert.Equal({"a", "b"}, Column(1))
        Assert.Equal("top comment", m_form.m_description.Text)
    End Sub

    <Fact>
    Public Sub MissingFileIsReportedInTheDescription()
        ' A missing file must not throw or show a dialog, or Dispose fails the test.
        Open(m_file & ".missing")

        Assert.StartsWith("Error: ", m_form.m_description.Text)
    End Sub

    <Fact>
    Public Sub FirstSectionOfATableIsShownAsItsTable()
        ' A repeated section leaves the table's first one in its place.
        LoadText("[Row1]" & vbLf & "x=1" & vbLf & "[Row2]" & vbLf & "x=2" & vbLf & "[Row1]" & vbLf & "x=3" & vbLf)

        ' Only the first [Row1] fills the table. The repeated [Row1] with x=3 adds no row.
        Assert.Equal("[Row#]", m_form.m_gridLabel.Text)
        Assert.Equal({"Row1", "Row2"}, Column(0))
        Assert.Equal({"1", "2"}, Column(1))
    End Sub

    <Fact>
    Public Sub EditAfterOpeningAnotherFileReachesThatFile()
        LoadText(Sample)
        SelectEntry("Row")
        LoadText("k=v" & vbLf)

        ' Row 0 is k from the newly loaded file, so the edit must not reach the previously
        ' selected "Row" entry.
        Edit(0, 1, "w")

        Assert.Equal("k=w" & vbLf, SaveAndRead())
    End Sub

    <Fact>
    Public Sub FailedSaveKeepsTheEditsUnsaved()
        LoadText(Sample)
        SelectEntry("Main")
        Edit(0, 1, "bye")
        ' A directory at this path blocks the save, and the test depends on that.
        Directory.CreateDirectory(m_file & ".temp")

        ' The error is shown, then reloading asks to save the changes, and the closed prompt cancels.
        m_form.m_saveButton.PerformClick()
        ' Exactly two dialogs are expected. Removing their entries keeps Dispose's check from
        ' failing, and the grid still shows the unsaved edit.
        Assert.Equal(2, m_errors.RemoveAll(Function(e) e.StartsWith("Dialog: ")))
        Assert.Equal({"bye", "10"}, Column(1))

        Directory.Delete(m_file & ".temp")
        Assert.Equal(Sample.Replace("hello", "bye"), SaveAndRead())
    End Sub

    <Fact>
    Public Sub PlainSectionEditsAreSaved()
        LoadText(Sample)
        SelectEntry("Main")

        Edit(0, 0, "title")
        Edit(1, 1, "20")
        Edit(2, 0, "newkey")
        Edit(2, 1, "nv")
        ' Row 1 is size, so its earlier change to 20 never reaches the file, and its ";size
        ' comment" line is deleted with it.
        Delete(1)

        Assert.Equal(Sample.Replace("name=hello" & vbLf & ";size comment" & vbLf & "size=10", "title=hello" & vbLf & "newkey=nv"), SaveAndRead())
    End Sub

    <Fact>
    Public Sub NumberedTableEditsAreSaved()
        LoadText(Sample)
        SelectEntry("Row")

        Edit(0, 0, "Row7")
        Edit(0, 2, "8")
        Edit(2, 0, "Row3")
        Edit(2, 1, "5")
        ' Column 0 holds the section name, and column 1 and column 2 hold x and y. A name without
        ' a trailing number is refused, and the cell is marked red.
        Edit(3, 0, "Foo")
        Assert.Equal("Error: Foo is not a valid table row name", m_form.m_status.Text)
        Assert.Equal(Color.Red, m_form.m_dataGrid.Rows(3).Cells(0).Style.ForeColor)
        Edit(3, 0, "Row4")
        Delete(1)

        ' Row3 gets no y line because its y cell was left empty. Row4 has no keys, and the blank
        ' line that followed Row2 is gone.
        Assert.Equal(Sample.Replace("[Row1]" & vbLf & "x=1" & vbLf & "y=2" & vbLf & "[Row2]" & vbLf & "x=3" & vbLf & "y=4" & vbLf & vbLf,
                                    "[Row7]" & vbLf & "x=1" & vbLf & "y=8" & vbLf & "[Row3]" & vbLf & "x=5" & vbLf & "[Row4]" & vbLf), SaveAndRead())
    End Sub

    <Fact>
    Public Sub NumberedTableRefusesANameThatIsTaken()
        LoadText(Sample)
        SelectEntry("Row")

        Edit(1, 0, "Row1")
        Assert.Equal("Error: group: Row1 already exists", m_form.m_status.Text)
        Assert.Equal({"Row1", "Row2"}, Column(0))
        Edit(2, 0, "Row2")
        Assert.Equal("Error: group: Row2 already exists", m_form.m_status.Text)
        Assert.Equal({"Row1", "Row2", Nothing}, Column(0))

        ' Both rejected names leave the file exactly as loaded, including the unnamed new row,
        ' which is not written.
        Assert.Equal(Sample, SaveAndRead())
    End Sub

    <Fact>
    Public Sub FormatTableEditsAreSaved()
        LoadText(Sample)
        SelectEntry("Points")

        Edit(0, 0, "q1")
        Edit(0, 2, "9")
        Edit(2, 0, "p3")
        Edit(2, 1, "5")
        Edit(2, 2, "6")
        Delete(1)

        ' The two value columns are joined with a comma, so q1 becomes 1,9 and p3 becomes 5,6.
        ' Deleting row 1 removes p2.
        Assert.Equal(Sample.Replace("p1=1,2" & vbLf & "p2=3,4", "q1=1,9" & vbLf & "p3=5,6"), SaveAndRead())
    End Sub
End Class
