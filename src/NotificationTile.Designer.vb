<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NotificationTile
    Inherits System.Windows.Forms.UserControl

    'NotificationTile overrides dispose to clean up the component list.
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
        Me.lblLine2 = New System.Windows.Forms.Label()
        Me.lblLine1 = New System.Windows.Forms.Label()
        Me.lblInitials = New System.Windows.Forms.Label()
        Me.lblDateTime = New System.Windows.Forms.Label()
        Me.butClose = New MisaRo.MetroButton()
        Me.panDetails = New System.Windows.Forms.Panel()
        Me.panInitials = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.panDetails.SuspendLayout()
        Me.panInitials.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblLine2
        '
        Me.lblLine2.AutoEllipsis = True
        Me.lblLine2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblLine2.Font = New System.Drawing.Font("Open Sans", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLine2.Location = New System.Drawing.Point(10, 34)
        Me.lblLine2.Name = "lblLine2"
        Me.lblLine2.Size = New System.Drawing.Size(234, 20)
        Me.lblLine2.TabIndex = 158
        Me.lblLine2.Text = "..."
        '
        'lblLine1
        '
        Me.lblLine1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblLine1.AutoSize = True
        Me.lblLine1.Font = New System.Drawing.Font("Open Sans", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLine1.Location = New System.Drawing.Point(9, 8)
        Me.lblLine1.Name = "lblLine1"
        Me.lblLine1.Size = New System.Drawing.Size(21, 20)
        Me.lblLine1.TabIndex = 157
        Me.lblLine1.Text = "..."
        '
        'lblInitials
        '
        Me.lblInitials.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblInitials.BackColor = System.Drawing.Color.Gray
        Me.lblInitials.Font = New System.Drawing.Font("Open Sans", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInitials.ForeColor = System.Drawing.Color.White
        Me.lblInitials.Location = New System.Drawing.Point(0, 9)
        Me.lblInitials.Name = "lblInitials"
        Me.lblInitials.Size = New System.Drawing.Size(40, 40)
        Me.lblInitials.TabIndex = 156
        Me.lblInitials.Text = "..."
        Me.lblInitials.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDateTime
        '
        Me.lblDateTime.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblDateTime.AutoSize = True
        Me.lblDateTime.BackColor = System.Drawing.Color.Transparent
        Me.lblDateTime.Font = New System.Drawing.Font("Open Sans", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDateTime.ForeColor = System.Drawing.Color.Gray
        Me.lblDateTime.Location = New System.Drawing.Point(52, 11)
        Me.lblDateTime.Margin = New System.Windows.Forms.Padding(0)
        Me.lblDateTime.Name = "lblDateTime"
        Me.lblDateTime.Size = New System.Drawing.Size(17, 17)
        Me.lblDateTime.TabIndex = 159
        Me.lblDateTime.Text = "..."
        Me.lblDateTime.Visible = False
        '
        'butClose
        '
        Me.butClose.Alignment = MisaRo.MetroButton.AlignmentValues.Center
        Me.butClose.AlignmentOffsetX = 8
        Me.butClose.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.butClose.BaseColor = System.Drawing.Color.Empty
        Me.butClose.BorderColor = System.Drawing.Color.Empty
        Me.butClose.BorderShape = MisaRo.MetroButton.BorderShapeValues.Rectangle
        Me.butClose.BorderSize = 1.0!
        Me.butClose.ClickBackColor = System.Drawing.Color.Silver
        Me.butClose.ClickBorderColor = System.Drawing.Color.Empty
        Me.butClose.ClickForeColor = System.Drawing.Color.Empty
        Me.butClose.DisabledBackColor = System.Drawing.Color.Empty
        Me.butClose.DisabledBorderColor = System.Drawing.Color.Empty
        Me.butClose.DisabledForeColor = System.Drawing.Color.Empty
        Me.butClose.DisabledOpacity = 35.0!
        Me.butClose.FocusBackColor = System.Drawing.Color.Empty
        Me.butClose.FocusBorderColor = System.Drawing.Color.Empty
        Me.butClose.FocusForeColor = System.Drawing.Color.Empty
        Me.butClose.Font = New System.Drawing.Font("Open Sans", 11.25!)
        Me.butClose.HoverBackColor = System.Drawing.Color.Gainsboro
        Me.butClose.HoverBorderColor = System.Drawing.Color.Empty
        Me.butClose.HoverForeColor = System.Drawing.Color.Empty
        Me.butClose.Icon = My.Resources.Resources.close
        Me.butClose.IconScaling = 50
        Me.butClose.InvertIconColours = True
        Me.butClose.Location = New System.Drawing.Point(1, 20)
        Me.butClose.Margin = New System.Windows.Forms.Padding(4)
        Me.butClose.Name = "butClose"
        Me.butClose.Selected = False
        Me.butClose.Size = New System.Drawing.Size(16, 18)
        Me.butClose.TabIndex = 160
        Me.butClose.Text = Nothing
        '
        'panDetails
        '
        Me.panDetails.Controls.Add(Me.lblDateTime)
        Me.panDetails.Controls.Add(Me.lblLine1)
        Me.panDetails.Controls.Add(Me.lblLine2)
        Me.panDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panDetails.Location = New System.Drawing.Point(43, 0)
        Me.panDetails.Name = "panDetails"
        Me.panDetails.Padding = New System.Windows.Forms.Padding(10, 5, 5, 5)
        Me.panDetails.Size = New System.Drawing.Size(249, 59)
        Me.panDetails.TabIndex = 161
        '
        'panInitials
        '
        Me.panInitials.Controls.Add(Me.lblInitials)
        Me.panInitials.Dock = System.Windows.Forms.DockStyle.Left
        Me.panInitials.Location = New System.Drawing.Point(0, 0)
        Me.panInitials.Name = "panInitials"
        Me.panInitials.Size = New System.Drawing.Size(43, 59)
        Me.panInitials.TabIndex = 162
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.butClose)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(292, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(20, 59)
        Me.Panel1.TabIndex = 163
        '
        'NotificationTile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.panDetails)
        Me.Controls.Add(Me.panInitials)
        Me.Controls.Add(Me.Panel1)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Open Sans", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.MinimumSize = New System.Drawing.Size(0, 40)
        Me.Name = "NotificationTile"
        Me.Size = New System.Drawing.Size(312, 59)
        Me.panDetails.ResumeLayout(False)
        Me.panDetails.PerformLayout()
        Me.panInitials.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblLine2 As System.Windows.Forms.Label
    Friend WithEvents lblLine1 As System.Windows.Forms.Label
    Friend WithEvents lblInitials As System.Windows.Forms.Label
    Friend WithEvents lblDateTime As System.Windows.Forms.Label
    Friend WithEvents butClose As MisaRo.MetroButton
    Friend WithEvents panDetails As System.Windows.Forms.Panel
    Friend WithEvents panInitials As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

End Class
