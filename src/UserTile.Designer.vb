<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserTile
    Inherits System.Windows.Forms.UserControl

    'UserTile overrides dispose to clean up the component list.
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
        Me.lblLine2 = New System.Windows.Forms.Label
        Me.lblLine1 = New System.Windows.Forms.Label
        Me.lblInitials = New System.Windows.Forms.Label
        Me.lblCounter = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblLine2
        '
        Me.lblLine2.AutoSize = True
        Me.lblLine2.Font = New System.Drawing.Font("Open Sans", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLine2.ForeColor = System.Drawing.Color.DimGray
        Me.lblLine2.Location = New System.Drawing.Point(50, 22)
        Me.lblLine2.Name = "lblLine2"
        Me.lblLine2.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.lblLine2.Size = New System.Drawing.Size(16, 18)
        Me.lblLine2.TabIndex = 158
        Me.lblLine2.Text = "..."
        '
        'lblLine1
        '
        Me.lblLine1.AutoSize = True
        Me.lblLine1.Font = New System.Drawing.Font("Open Sans", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLine1.Location = New System.Drawing.Point(49, 0)
        Me.lblLine1.Name = "lblLine1"
        Me.lblLine1.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.lblLine1.Size = New System.Drawing.Size(21, 23)
        Me.lblLine1.TabIndex = 157
        Me.lblLine1.Text = "..."
        '
        'lblInitials
        '
        Me.lblInitials.BackColor = System.Drawing.Color.Gray
        Me.lblInitials.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblInitials.Font = New System.Drawing.Font("Open Sans", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInitials.ForeColor = System.Drawing.Color.White
        Me.lblInitials.Location = New System.Drawing.Point(0, 0)
        Me.lblInitials.Name = "lblInitials"
        Me.lblInitials.Size = New System.Drawing.Size(40, 40)
        Me.lblInitials.TabIndex = 156
        Me.lblInitials.Text = "..."
        Me.lblInitials.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCounter
        '
        Me.lblCounter.AutoSize = True
        Me.lblCounter.BackColor = System.Drawing.Color.Transparent
        Me.lblCounter.Font = New System.Drawing.Font("Open Sans Extrabold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCounter.ForeColor = System.Drawing.Color.Black
        Me.lblCounter.Location = New System.Drawing.Point(108, 12)
        Me.lblCounter.Margin = New System.Windows.Forms.Padding(0)
        Me.lblCounter.Name = "lblCounter"
        Me.lblCounter.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.lblCounter.Size = New System.Drawing.Size(17, 20)
        Me.lblCounter.TabIndex = 159
        Me.lblCounter.Text = "..."
        Me.lblCounter.Visible = False
        '
        'UserTile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.lblCounter)
        Me.Controls.Add(Me.lblLine2)
        Me.Controls.Add(Me.lblLine1)
        Me.Controls.Add(Me.lblInitials)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Open Sans", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.MaximumSize = New System.Drawing.Size(300, 100)
        Me.MinimumSize = New System.Drawing.Size(0, 40)
        Me.Name = "UserTile"
        Me.Size = New System.Drawing.Size(200, 40)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblLine2 As System.Windows.Forms.Label
    Friend WithEvents lblLine1 As System.Windows.Forms.Label
    Friend WithEvents lblInitials As System.Windows.Forms.Label
    Friend WithEvents lblCounter As System.Windows.Forms.Label

End Class
