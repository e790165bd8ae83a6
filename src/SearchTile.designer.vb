<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SearchTile
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.lblJobNum = New System.Windows.Forms.Label()
        Me.lblCustomer = New System.Windows.Forms.Label()
        Me.lblTaskCount = New System.Windows.Forms.Label()
        Me.lblRego = New System.Windows.Forms.Label()
        Me.lblVehicle = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblJobNum
        '
        Me.lblJobNum.Location = New System.Drawing.Point(2, 4)
        Me.lblJobNum.Margin = New System.Windows.Forms.Padding(0)
        Me.lblJobNum.Name = "lblJobNum"
        Me.lblJobNum.Size = New System.Drawing.Size(50, 15)
        Me.lblJobNum.TabIndex = 0
        Me.lblJobNum.Text = "..."
        '
        'lblCustomer
        '
        Me.lblCustomer.AutoSize = True
        Me.lblCustomer.Location = New System.Drawing.Point(54, 4)
        Me.lblCustomer.Margin = New System.Windows.Forms.Padding(0)
        Me.lblCustomer.Name = "lblCustomer"
        Me.lblCustomer.Size = New System.Drawing.Size(16, 15)
        Me.lblCustomer.TabIndex = 1
        Me.lblCustomer.Text = "..."
        '
        'lblTaskCount
        '
        Me.lblTaskCount.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(20, Byte), Integer))
        Me.lblTaskCount.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblTaskCount.Font = New System.Drawing.Font("Open Sans", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTaskCount.ForeColor = System.Drawing.Color.White
        Me.lblTaskCount.Location = New System.Drawing.Point(187, 0)
        Me.lblTaskCount.Name = "lblTaskCount"
        Me.lblTaskCount.Size = New System.Drawing.Size(18, 40)
        Me.lblTaskCount.TabIndex = 2
        Me.lblTaskCount.Text = "0"
        Me.lblTaskCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRego
        '
        Me.lblRego.ForeColor = System.Drawing.Color.DimGray
        Me.lblRego.Location = New System.Drawing.Point(2, 19)
        Me.lblRego.Margin = New System.Windows.Forms.Padding(0)
        Me.lblRego.Name = "lblRego"
        Me.lblRego.Size = New System.Drawing.Size(50, 15)
        Me.lblRego.TabIndex = 3
        Me.lblRego.Text = "..."
        '
        'lblVehicle
        '
        Me.lblVehicle.AutoSize = True
        Me.lblVehicle.ForeColor = System.Drawing.Color.DimGray
        Me.lblVehicle.Location = New System.Drawing.Point(54, 19)
        Me.lblVehicle.Margin = New System.Windows.Forms.Padding(0)
        Me.lblVehicle.Name = "lblVehicle"
        Me.lblVehicle.Size = New System.Drawing.Size(16, 15)
        Me.lblVehicle.TabIndex = 4
        Me.lblVehicle.Text = "..."
        '
        'SearchTile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.lblTaskCount)
        Me.Controls.Add(Me.lblVehicle)
        Me.Controls.Add(Me.lblRego)
        Me.Controls.Add(Me.lblCustomer)
        Me.Controls.Add(Me.lblJobNum)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Open Sans", 8.0!)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MinimumSize = New System.Drawing.Size(0, 40)
        Me.Name = "SearchTile"
        Me.Size = New System.Drawing.Size(205, 40)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblJobNum As System.Windows.Forms.Label
    Friend WithEvents lblCustomer As System.Windows.Forms.Label
    Friend WithEvents lblTaskCount As System.Windows.Forms.Label
    Friend WithEvents lblRego As System.Windows.Forms.Label
    Friend WithEvents lblVehicle As System.Windows.Forms.Label

End Class
