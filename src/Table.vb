''' <summary>
''' Shows INI data as a grid in two layouts. With singleGroupFormat empty, each row is a group named
''' as the table name plus digits, and the columns are the union of the groups' keys. Otherwise one
''' group holds every row as a key whose value is a comma list matching the columns named after the
''' format's equals sign. calcColumns rebuilds the column list that changeValue indexes, and row
''' renames and removals also touch Form1's group dictionary.
''' </summary>
Public Class Table
    Dim m_name As String = ""
    Public Property name As String
        Get
            Return m_name
        End Get
        Set(ByVal value As String)
            m_name = value
        End Set
    End Property
    Dim m_comment As String = ""
    Public Property comment As String
        Get
            Return m_comment
        End Get
        Set(ByVal value As String)
            m_comment = value
        End Set
    End Property
    Dim m_columns As New List(Of String)
    Public Property columns As List(Of String)
        Get
            Return m_columns
        End Get
        Set(ByVal value As List(Of String))
            m_columns = value
        End Set
    End Property
    Dim m_singleGroup As Group
    Public Property singleGroup As Group
        Get
            Return m_singleGroup
        End Get
        Set(ByVal value As Group)
            m_singleGroup = value
            comment = m_singleGroup.comment
        End Set
    End Property
    Dim m_singleGroupFormat As String = ""
    Public Property singleGroupFormat As String
        Get
            Return m_singleGroupFormat
        End Get
        Set(ByVal value As String)
            m_singleGroupFormat = value
        End Set
    End Property
    Public Function changeValue(ByVal row As String, ByVal col As String, ByVal value As String) As String
        If row Is Nothing Or col Is Nothing Then Return "Missing row, col or value string"
        If m_singleGroupFormat <> "" Then
            ' The first column is the row key, so column k maps to field k-1: with format
            ' Name=x,y,z, column y is at index 2 and sets field 1.
            Dim n As Integer = m_columns.IndexOf(col) - 1
            Dim values() As String = Split(m_singleGroup.getValue(row), ",")
            ' A short list is padded with empty fields, so setting field 2 of 5 gives 5,,new.
            If values.Count < n + 1 Then Array.Resize(values, n + 1)
            values(n) = value
            m_singleGroup.changeValue(row, Join(values, ","))
        Else
            ' In the grouped layout an unknown row is ignored, while an unknown column becomes a
            ' new key in that row's group.
            If m_groups.ContainsKey(row) Then
                m_groups(row).changeValue(col, value)
            End If
        End If
        ' An empty string means the change was made.
        Return ""
    End Function
    Public Function firstGroup() As Group
        If m_singleGroupFormat <> "" Then Return m_singleGroup
        Return m_groups.First.Value
    End Function
    Dim m_groups As New Dictionary(Of String, Group)
    Public Function getGroups() As List(Of Group)
        Return m_groups.Values.ToList
    End Function
    Public Function addGroup(ByVal group As Group) As String
        Dim msg As String = ""
        If m_groups.Count = 0 Then
            ' The first group added sets the table comment.
            comment = group.comment
        End If
        If m_groups.ContainsKey(group.name) Then
            Return "Error: group: " & group.name & " already exists"
        End If
        Dim tableName As String = ""
        Dim tableRow As Integer
        If parseTableRow(group.name, tableName, tableRow) Then
            If tableName <> name Then msg = "Error: " & group.name & " is not a valid for this table"
        Else
            msg = "Error: " & group.name & " is not a valid table row name"
        End If
        ' The name checks only set the message, and the group is still added. A duplicate name is
        ' returned above without adding it.
        m_groups.Add(group.name, group)
        Return msg
    End Function
    Public Sub changeRowName(ByVal oldName As String, ByVal newName As String)
        If singleGroupFormat <> "" Then
            singleGroup.changeKey(oldName, newName)
        Else
            Dim replaced As Boolean = False
            Dim newGroups As New Dictionary(Of String, Group)
            For Each row As KeyValuePair(Of String, Group) In m_groups
                If row.Key <> oldName Then
                    newGroups(row.Key) = row.Value
                Else
                    newGroups(newName) = row.Value
                    replaced = True
                End If
            Next row
            m_groups = newGroups
            ' If no row had oldName, the group stored under newName in Form1's dictionary is added
            ' as a new row.
            If Not replaced Then addGroup(Form1.m_groups(newName))
        End If
    End Sub
    Public Sub removeGroup(ByVal groupName As String)
        ' In the single-group layout a row is just a key of the shared group; otherwise both
        ' dictionaries drop it.
        If singleGroupFormat <> "" Then
            singleGroup.removeKey(groupName)
        Else
            m_groups.Remove(groupName)
            Form1.m_groups.Remove(groupName)
        End If
    End Sub
    Public Sub calcColumns()
        Dim s As String
        m_columns.Clear()
        If m_singleGroupFormat <> "" Then
            Dim names As String()
            ' Text before the first = names the row-key column and each comma field after it a
            ' value column: Name=x,y gives Name, x, y.
            Dim items() As String = Split(m_singleGroupFormat, "=", 2)
            m_columns.Add(items(0))
            If items.Count = 2 Then
                names = Split(items(1), ",")
                For Each s In names
                    m_columns.Add(s)
                Next s
            Else
                MessageBox.Show("Error: Group: " & name & ": Couldn't use format: " & m_singleGroupFormat)
                m_columns.Add("Value (Unknown Format)")
            End If
        Else
            ' # heads the row-name column, then each real key is added once in first-seen order:
            ' keys a, b and b, c give #, a, b, c.
            m_columns.Add("#")
            For Each g As Group In m_groups.Values()
                For Each s In g.keys
                    If s.Length <> 0 Then
                        If s(0) <> "="c AndAlso Not m_columns.Contains(s) Then m_columns.Add(s)
                    End If
                Next s
            Next g
        End If
    End Sub
    ''' <summary>
    ''' Splits a trailing digit run off a group name: Item12 gives table Item and row 12. The scan
    ''' stops before index 0, so 12 gives table 1 and row 2; a name without trailing digits, or an
    ''' empty one, returns False.
    ''' </summary>
    Public Shared Function parseTableRow(ByVal groupName As String, ByRef tableName As String, Optional ByRef tableRow As Integer = 0) As Boolean
        Dim i As Integer
        i = groupName.Length - 1
        Dim success As Boolean = False
        While i > 0 AndAlso Char.IsDigit(groupName(i))
            success = True
            i -= 1
        End While
        If Not success Then Return False
        tableName = groupName.Substring(0, i + 1)
        tableRow = CInt(Val(groupName.Substring(i + 1, groupName.Length - i - 1)))
        Return success
    End Function
    Public Function ToIniString() As String
        ' Each call appends a trace line to Form1's debug text.
        Form1.m_debug.Text &= "Table " & name & " ToIniString" & vbNewLine
        Dim s As String = ""
        For Each kv As KeyValuePair(Of String, Group) In m_groups
            s = s & kv.Value.ToIniString
        Next
        Return s
    End Function
End Class
