<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StreetRenamingForm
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
    Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
    Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StreetRenamingForm))
    Me.DataGridView_Streets = New System.Windows.Forms.DataGridView
    Me.Button_CloseForm = New System.Windows.Forms.Button
    CType(Me.DataGridView_Streets, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'DataGridView_Streets
    '
    Me.DataGridView_Streets.AllowUserToAddRows = False
    Me.DataGridView_Streets.AllowUserToDeleteRows = False
    Me.DataGridView_Streets.AllowUserToResizeRows = False
    Me.DataGridView_Streets.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.DataGridView_Streets.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
    DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
    DataGridViewCellStyle1.Font = New System.Drawing.Font("Arian AMU", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
    DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.DataGridView_Streets.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
    Me.DataGridView_Streets.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
    DataGridViewCellStyle2.Font = New System.Drawing.Font("Arian AMU", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
    DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
    Me.DataGridView_Streets.DefaultCellStyle = DataGridViewCellStyle2
    Me.DataGridView_Streets.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnF2
    Me.DataGridView_Streets.Location = New System.Drawing.Point(12, 13)
    Me.DataGridView_Streets.MultiSelect = False
    Me.DataGridView_Streets.Name = "DataGridView_Streets"
    Me.DataGridView_Streets.ReadOnly = True
    Me.DataGridView_Streets.RowHeadersVisible = False
    Me.DataGridView_Streets.RowHeadersWidth = 60
    Me.DataGridView_Streets.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    Me.DataGridView_Streets.Size = New System.Drawing.Size(368, 370)
    Me.DataGridView_Streets.TabIndex = 0
    '
    'Button_CloseForm
    '
    Me.Button_CloseForm.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Button_CloseForm.Location = New System.Drawing.Point(305, 389)
    Me.Button_CloseForm.Name = "Button_CloseForm"
    Me.Button_CloseForm.Size = New System.Drawing.Size(75, 23)
    Me.Button_CloseForm.TabIndex = 1
    Me.Button_CloseForm.Text = "OK"
    Me.Button_CloseForm.UseVisualStyleBackColor = True
    '
    'StreetRenamingForm
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(392, 424)
    Me.Controls.Add(Me.Button_CloseForm)
    Me.Controls.Add(Me.DataGridView_Streets)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MinimumSize = New System.Drawing.Size(400, 450)
    Me.Name = "StreetRenamingForm"
    Me.Text = "Renaming of streets"
    CType(Me.DataGridView_Streets, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents DataGridView_Streets As System.Windows.Forms.DataGridView
  Friend WithEvents Button_CloseForm As System.Windows.Forms.Button
End Class
