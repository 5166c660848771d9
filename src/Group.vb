''' <summary>
''' Holds one INI section as three parallel lists of keys, values and comments, which every add,
''' insert and remove changes together so an index means the same entry in each. A key starting with
''' = marks a raw line that ToIniString writes back without the marker and without a value. While
''' the name is empty, the first added entry's comment also becomes the section comment, and an
''' unnamed section is written with no header.
''' </summary>
Public Class Group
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
    Dim m_keys As New List(Of String)
    Dim m_values As New List(Of String)
    Dim m_comments As New List(Of String)
    Public Sub addValue(ByVal key As String, ByVal value As String, ByVal comment As String)
        m_keys.Add(key)
        m_values.Add(value)
        m_comments.Add(comment)
        If m_name = "" AndAlso m_keys.Count = 1 Then m_comment = comment
    End Sub
    Public ReadOnly Property keys As List(Of String)
        Get
            Return m_keys
        End Get
    End Property
    Public ReadOnly Property values As List(Of String)
        Get
            Return m_values
        End Get
    End Property
    Public ReadOnly Property comments As List(Of String)
        Get
            Return m_comments
        End Get
    End Property
    Public Function isEmpty() As Boolean
        ' Empty means no keys or only raw = lines, so a section holding nothing but such lines
        ' carries no data.
        If m_keys.Count = 0 Then Return True
        For Each s As String In m_keys
            If Not s.StartsWith("=") Then Return False
        Next s
        Return True
    End Function
    Public Sub removeKey(ByVal key As String)
        Dim i As Integer
        i = m_keys.IndexOf(key)
        ' The key must be present: IndexOf gives -1 otherwise and RemoveAt throws.
        m_keys.RemoveAt(i)
        m_values.RemoveAt(i)
        m_comments.RemoveAt(i)
    End Sub
    Public Sub changeKey(ByVal key As String, ByVal newKey As String)
        If key <> "" Then
            'this is sloppy
            Dim i As Integer = m_keys.IndexOf(key)
            m_keys(i) = newKey
        Else
            'move the cursor to just before the last comments, and drop the entry
            Dim row As Integer
            ' Walks back past trailing raw lines so the new key lands after the last real entry;
            ' for keys a, b, =;x it stops at row 1 and inserts at 2. With no real entries row ends
            ' at -1 and the insert goes to the front.
            For row = m_keys.Count - 1 To 0 Step -1
                If m_keys(row)(0) <> "="c Then Exit For
            Next row
            row += 1
            m_keys.Insert(row, newKey)
            m_values.Insert(row, "")
            m_comments.Insert(row, "")
        End If
    End Sub
    Public Sub changeValue(ByVal key As String, ByVal newValue As String)
        ' An unknown key is appended as a new entry rather than ignored.
        Dim i = m_keys.IndexOf(key)
        If i >= 0 Then
            m_values(i) = newValue
        Else
            addValue(key, newValue, "")
        End If
    End Sub
    Public Sub changeComment(ByVal key As String, ByVal newComment As String)
        Dim i = m_keys.IndexOf(key)
        If i >= 0 Then
            m_comments(i) = newComment
        Else
            addValue(key, "", newComment)
        End If
    End Sub
    Public Function getValue(ByVal key As String) As String
        Dim i As Integer = m_keys.IndexOf(key)
        If i < 0 Then Return ""
        Return m_values(i)
    End Function
    Public Function getComment(ByVal key As String) As String
        Dim i As Integer = m_keys.IndexOf(key)
        If i < 0 Then Return ""
        Return m_comments(i)
    End Function
    Public Function ToIniString() As String
        Dim s As String = ""
        Dim t As String = ""
        Dim i As Integer
        Try
            If name <> "" Then
                If m_comment <> "" Then
                    ' Adding ; after each line break keeps every line of a multi-line comment
                    ' commented, so a then b becomes ;a and ;b.
                    t = m_comment.Replace(vbNewLine, vbNewLine & ";")
                    s &= ";" & t & vbNewLine
                End If
                s &= "[" & name & "]" & vbNewLine
            End If
            For i = 0 To m_keys.Count - 1
                If m_comments(i) <> "" Then
                    t = m_comments(i).Replace(vbNewLine, vbNewLine & ";")
                    s &= ";" & t & vbNewLine
                End If
                If m_keys(i)(0) = "="c Then
                    s &= m_keys(i).Substring(1) & vbNewLine
                Else
                    s &= m_keys(i) & "=" & m_values(i) & vbNewLine
                End If
            Next
        Catch e As Exception
            ' An exception shows a message box, and the text built so far is still returned.
            MessageBox.Show("Group Error: " & e.Message)
        End Try
        Return s
    End Function
End Class
