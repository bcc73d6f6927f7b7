<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrintModeDialog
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
    Me.Button_ShortInfo = New System.Windows.Forms.Button
    Me.Button_FullInfo = New System.Windows.Forms.Button
    Me.Label_PrintMode = New System.Windows.Forms.Label
    Me.SuspendLayout()
    '
    'Button_ShortInfo
    '
    Me.Button_ShortInfo.Location = New System.Drawing.Point(52, 65)
    Me.Button_ShortInfo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.Button_ShortInfo.Name = "Button_ShortInfo"
    Me.Button_ShortInfo.Size = New System.Drawing.Size(100, 25)
    Me.Button_ShortInfo.TabIndex = 0
    Me.Button_ShortInfo.Text = "Short info"
    Me.Button_ShortInfo.UseVisualStyleBackColor = True
    '
    'Button_FullInfo
    '
    Me.Button_FullInfo.Location = New System.Drawing.Point(174, 65)
    Me.Button_FullInfo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.Button_FullInfo.Name = "Button_FullInfo"
    Me.Button_FullInfo.Size = New System.Drawing.Size(100, 25)
    Me.Button_FullInfo.TabIndex = 1
    Me.Button_FullInfo.Text = "Full info"
    Me.Button_FullInfo.UseVisualStyleBackColor = True
    '
    'Label_PrintMode
    '
    Me.Label_PrintMode.AutoSize = True
    Me.Label_PrintMode.Font = New System.Drawing.Font("Arian AMU", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label_PrintMode.Location = New System.Drawing.Point(50, 41)
    Me.Label_PrintMode.Name = "Label_PrintMode"
    Me.Label_PrintMode.Size = New System.Drawing.Size(120, 16)
    Me.Label_PrintMode.TabIndex = 2
    Me.Label_PrintMode.Text = "Select а print mode"
    '
    'PrintModeDialog
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(327, 135)
    Me.Controls.Add(Me.Label_PrintMode)
    Me.Controls.Add(Me.Button_FullInfo)
    Me.Controls.Add(Me.Button_ShortInfo)
    Me.Font = New System.Drawing.Font("Arian AMU", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
    Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "PrintModeDialog"
    Me.ShowIcon = False
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Select print mode"
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents Button_ShortInfo As System.Windows.Forms.Button
  Friend WithEvents Button_FullInfo As System.Windows.Forms.Button
  Friend WithEvents Label_PrintMode As System.Windows.Forms.Label
End Class
