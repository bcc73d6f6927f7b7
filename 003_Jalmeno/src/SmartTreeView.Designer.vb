Partial Class SmartTreeView
    Inherits TreeView

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        ' 
        ' SmartTreeView
        ' 
        Me.ResumeLayout(False)

    End Sub
End Class
