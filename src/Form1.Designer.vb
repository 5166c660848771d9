<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.m_description = New System.Windows.Forms.TextBox
        Me.m_saveButton = New System.Windows.Forms.Button
        Me.m_status = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.m_debug = New System.Windows.Forms.TextBox
        Me.m_dataGrid = New System.Windows.Forms.DataGridView
        Me.KeyColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.value = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.m_gridLabel = New System.Windows.Forms.Label
        Me.m_groupList = New System.Windows.Forms.ListBox
        Me.m_menu = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveAsItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        CType(Me.m_dataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.m_menu.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 481)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 17)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Description"
        '
        'm_description
        '
        Me.m_description.Location = New System.Drawing.Point(97, 478)
        Me.m_description.Multiline = True
        Me.m_description.Name = "m_description"
        Me.m_description.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.m_description.Size = New System.Drawing.Size(688, 76)
        Me.m_description.TabIndex = 2
        '
        'm_saveButton
        '
        Me.m_saveButton.Location = New System.Drawing.Point(683, 560)
        Me.m_saveButton.Name = "m_saveButton"
        Me.m_saveButton.Size = New System.Drawing.Size(101, 32)
        Me.m_saveButton.TabIndex = 4
        Me.m_saveButton.Text = "Save"
        Me.m_saveButton.UseVisualStyleBackColor = True
        '
        'm_status
        '
        Me.m_status.Location = New System.Drawing.Point(97, 560)
        Me.m_status.Multiline = True
        Me.m_status.Name = "m_status"
        Me.m_status.Size = New System.Drawing.Size(433, 32)
        Me.m_status.TabIndex = 5
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(43, 563)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(48, 17)
        Me.Label10.TabIndex = 6
        Me.Label10.Text = "Status"
        '
        'm_debug
        '
        Me.m_debug.Location = New System.Drawing.Point(12, 598)
        Me.m_debug.Multiline = True
        Me.m_debug.Name = "m_debug"
        Me.m_debug.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.m_debug.Size = New System.Drawing.Size(769, 115)
        Me.m_debug.TabIndex = 7
        '
        'm_dataGrid
        '
        Me.m_dataGrid.AllowUserToOrderColumns = True
        Me.m_dataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.m_dataGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.KeyColumn, Me.value})
        Me.m_dataGrid.Location = New System.Drawing.Point(190, 52)
        Me.m_dataGrid.Name = "m_dataGrid"
        Me.m_dataGrid.RowTemplate.Height = 24
        Me.m_dataGrid.Size = New System.Drawing.Size(591, 414)
        Me.m_dataGrid.TabIndex = 1
        '
        'KeyColumn
        '
        Me.KeyColumn.HeaderText = "Name"
        Me.KeyColumn.Name = "key"
        '
        'value
        '
        Me.value.HeaderText = "Value"
        Me.value.Name = "value"
        '
        'm_gridLabel
        '
        Me.m_gridLabel.AutoSize = True
        Me.m_gridLabel.Location = New System.Drawing.Point(190, 32)
        Me.m_gridLabel.Name = "m_gridLabel"
        Me.m_gridLabel.Size = New System.Drawing.Size(51, 17)
        Me.m_gridLabel.TabIndex = 2
        Me.m_gridLabel.Text = "Label1"
        '
        'm_groupList
        '
        Me.m_groupList.FormattingEnabled = True
        Me.m_groupList.ItemHeight = 16
        Me.m_groupList.Location = New System.Drawing.Point(12, 32)
        Me.m_groupList.Name = "m_groupList"
        Me.m_groupList.Size = New System.Drawing.Size(172, 436)
        Me.m_groupList.TabIndex = 0
        '
        'm_menu
        '
        Me.m_menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.m_menu.Location = New System.Drawing.Point(0, 0)
        Me.m_menu.Name = "m_menu"
        Me.m_menu.Size = New System.Drawing.Size(794, 29)
        Me.m_menu.TabIndex = 8
        Me.m_menu.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenToolStripMenuItem, Me.SaveToolStripMenuItem, Me.SaveAsItem, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(48, 25)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(152, 26)
        Me.OpenToolStripMenuItem.Text = "&Open.."
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(152, 26)
        Me.SaveToolStripMenuItem.Text = "&Save"
        '
        'SaveAsItem
        '
        Me.SaveAsItem.Name = "SaveAsItem"
        Me.SaveAsItem.Size = New System.Drawing.Size(152, 26)
        Me.SaveAsItem.Text = "Save &As.."
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(152, 26)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(66, 25)
        Me.AboutToolStripMenuItem.Text = "&About"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(794, 728)
        Me.Controls.Add(Me.m_gridLabel)
        Me.Controls.Add(Me.m_groupList)
        Me.Controls.Add(Me.m_dataGrid)
        Me.Controls.Add(Me.m_debug)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.m_status)
        Me.Controls.Add(Me.m_saveButton)
        Me.Controls.Add(Me.m_description)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.m_menu)
        Me.MainMenuStrip = Me.m_menu
        Me.Name = "Form1"
        Me.Text = "iniedit"
        CType(Me.m_dataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.m_menu.ResumeLayout(False)
        Me.m_menu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents m_description As System.Windows.Forms.TextBox
    Friend WithEvents m_saveButton As System.Windows.Forms.Button
    Friend WithEvents m_status As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents m_debug As System.Windows.Forms.TextBox
    Friend WithEvents m_dataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents KeyColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents value As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents m_gridLabel As System.Windows.Forms.Label
    Friend WithEvents m_groupList As System.Windows.Forms.ListBox
    Friend WithEvents m_menu As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveAsItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
