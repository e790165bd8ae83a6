<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Legend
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
        Me.butToggle = New MisaRo.MetroButton()
        Me.SuspendLayout()
        '
        'butToggle
        '
        Me.butToggle.Alignment = MisaRo.MetroButton.AlignmentValues.Center
        Me.butToggle.AlignmentOffsetX = 8
        Me.butToggle.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.butToggle.BackColor = System.Drawing.Color.White
        Me.butToggle.BaseColor = System.Drawing.Color.White
        Me.butToggle.BorderColor = System.Drawing.Color.WhiteSmoke
        Me.butToggle.BorderShape = MisaRo.MetroButton.BorderShapeValues.Rectangle
        Me.butToggle.BorderSize = 2.0!
        Me.butToggle.ClickBackColor = System.Drawing.Color.Empty
        Me.butToggle.ClickBorderColor = System.Drawing.Color.Empty
        Me.butToggle.ClickForeColor = System.Drawing.Color.Empty
        Me.butToggle.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.butToggle.DisabledBackColor = System.Drawing.Color.Empty
        Me.butToggle.DisabledBorderColor = System.Drawing.Color.Empty
        Me.butToggle.DisabledForeColor = System.Drawing.Color.Empty
        Me.butToggle.DisabledOpacity = 35.0!
        Me.butToggle.FocusBackColor = System.Drawing.Color.Empty
        Me.butToggle.FocusBorderColor = System.Drawing.Color.Empty
        Me.butToggle.FocusForeColor = System.Drawing.Color.Empty
        Me.butToggle.Font = New System.Drawing.Font("Open Sans", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butToggle.ForeColor = System.Drawing.Color.Silver
        Me.butToggle.HoverBackColor = System.Drawing.Color.Empty
        Me.butToggle.HoverBorderColor = System.Drawing.Color.Silver
        Me.butToggle.HoverForeColor = System.Drawing.Color.Gray
        Me.butToggle.Icon = Nothing
        Me.butToggle.InvertIconColours = False
        Me.butToggle.Location = New System.Drawing.Point(3, 10)
        Me.butToggle.Name = "butToggle"
        Me.butToggle.Selected = False
        Me.butToggle.Size = New System.Drawing.Size(28, 28)
        Me.butToggle.TabIndex = 0
        Me.butToggle.Text = "P"
        '
        'Legend
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.butToggle)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Open Sans", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "Legend"
        Me.Size = New System.Drawing.Size(798, 50)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents butToggle As MisaRo.MetroButton
End Class
