<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDups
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
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDups))
        Me.DataGridView_Dups = New System.Windows.Forms.DataGridView
        Me.ColumnDelete = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.ContextMenuStrip_Popup = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem_View = New System.Windows.Forms.ToolStripMenuItem
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.Label_Status = New System.Windows.Forms.Label
        Me.Button_OK = New System.Windows.Forms.Button
        Me.Button_Cancel = New System.Windows.Forms.Button
        CType(Me.DataGridView_Dups, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip_Popup.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataGridView_Dups
        '
        Me.DataGridView_Dups.AllowUserToAddRows = False
        Me.DataGridView_Dups.AllowUserToDeleteRows = False
        Me.DataGridView_Dups.AllowUserToResizeRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.BottomCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView_Dups.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView_Dups.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_Dups.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnDelete})
        Me.TableLayoutPanel1.SetColumnSpan(Me.DataGridView_Dups, 3)
        Me.DataGridView_Dups.ContextMenuStrip = Me.ContextMenuStrip_Popup
        Me.DataGridView_Dups.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView_Dups.Location = New System.Drawing.Point(3, 3)
        Me.DataGridView_Dups.MultiSelect = False
        Me.DataGridView_Dups.Name = "DataGridView_Dups"
        Me.DataGridView_Dups.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView_Dups.Size = New System.Drawing.Size(578, 301)
        Me.DataGridView_Dups.TabIndex = 0
        '
        'ColumnDelete
        '
        Me.ColumnDelete.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ColumnDelete.HeaderText = "Mark For Deletion"
        Me.ColumnDelete.MinimumWidth = 50
        Me.ColumnDelete.Name = "ColumnDelete"
        Me.ColumnDelete.Width = 50
        '
        'ContextMenuStrip_Popup
        '
        Me.ContextMenuStrip_Popup.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_View})
        Me.ContextMenuStrip_Popup.Name = "ContextMenuStrip_Popup"
        Me.ContextMenuStrip_Popup.ShowImageMargin = False
        Me.ContextMenuStrip_Popup.Size = New System.Drawing.Size(83, 26)
        '
        'ToolStripMenuItem_View
        '
        Me.ToolStripMenuItem_View.Name = "ToolStripMenuItem_View"
        Me.ToolStripMenuItem_View.Size = New System.Drawing.Size(82, 22)
        Me.ToolStripMenuItem_View.Text = "View"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 75.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 75.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.DataGridView_Dups, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label_Status, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Button_OK, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Button_Cancel, 2, 1)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(4, 4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(584, 340)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'Label_Status
        '
        Me.Label_Status.AutoSize = True
        Me.Label_Status.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_Status.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Status.Location = New System.Drawing.Point(3, 307)
        Me.Label_Status.Name = "Label_Status"
        Me.Label_Status.Size = New System.Drawing.Size(428, 33)
        Me.Label_Status.TabIndex = 4
        Me.Label_Status.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button_OK
        '
        Me.Button_OK.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Button_OK.Location = New System.Drawing.Point(439, 312)
        Me.Button_OK.Name = "Button_OK"
        Me.Button_OK.Size = New System.Drawing.Size(65, 23)
        Me.Button_OK.TabIndex = 2
        Me.Button_OK.Text = "OK"
        '
        'Button_Cancel
        '
        Me.Button_Cancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Button_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button_Cancel.Location = New System.Drawing.Point(513, 312)
        Me.Button_Cancel.Name = "Button_Cancel"
        Me.Button_Cancel.Size = New System.Drawing.Size(67, 23)
        Me.Button_Cancel.TabIndex = 3
        Me.Button_Cancel.Text = "Cancel"
        '
        'frmDups
        '
        Me.AcceptButton = Me.Button_OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Button_Cancel
        Me.ClientSize = New System.Drawing.Size(591, 346)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDups"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmDups"
        CType(Me.DataGridView_Dups, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip_Popup.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DataGridView_Dups As System.Windows.Forms.DataGridView
    Friend WithEvents ColumnDelete As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Button_Cancel As System.Windows.Forms.Button
    Friend WithEvents Button_OK As System.Windows.Forms.Button
    Friend WithEvents Label_Status As System.Windows.Forms.Label
    Friend WithEvents ContextMenuStrip_Popup As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem_View As System.Windows.Forms.ToolStripMenuItem
End Class
