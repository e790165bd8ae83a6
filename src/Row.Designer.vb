<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Row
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

    Friend WithEvents panTitle As System.Windows.Forms.Panel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblSubTitle As System.Windows.Forms.Label
    Friend WithEvents panRow As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ctlToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents lblBlock As System.Windows.Forms.Label
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.panTitle = New System.Windows.Forms.Panel
        Me.lblBlock = New System.Windows.Forms.Label
        Me.lblTitle = New System.Windows.Forms.Label
        Me.lblSubTitle = New System.Windows.Forms.Label
        Me.panRow = New System.Windows.Forms.TableLayoutPanel
        Me.ctlToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.panTitle.SuspendLayout()
        Me.SuspendLayout()
        '
        'panTitle
        '
        Me.panTitle.AllowDrop = True
        Me.panTitle.BackColor = System.Drawing.Color.Transparent
        Me.panTitle.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.panTitle.Controls.Add(Me.lblBlock)
        Me.panTitle.Controls.Add(Me.lblTitle)
        Me.panTitle.Controls.Add(Me.lblSubTitle)
        Me.panTitle.Dock = System.Windows.Forms.DockStyle.Left
        Me.panTitle.Location = New System.Drawing.Point(0, 0)
        Me.panTitle.Name = "panTitle"
        Me.panTitle.Size = New System.Drawing.Size(175, 91)
        Me.panTitle.TabIndex = 5
        '
        'lblBlock
        '
        Me.lblBlock.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBlock.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblBlock.Location = New System.Drawing.Point(0, 0)
        Me.lblBlock.Name = "lblBlock"
        Me.lblBlock.Size = New System.Drawing.Size(10, 91)
        Me.lblBlock.TabIndex = 5
        '
        'lblTitle
        '
        Me.lblTitle.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTitle.AutoEllipsis = True
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Open Sans", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.Black
        Me.lblTitle.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.lblTitle.Location = New System.Drawing.Point(16, 31)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(155, 18)
        Me.lblTitle.TabIndex = 3
        Me.lblTitle.Text = "[Title]"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblSubTitle
        '
        Me.lblSubTitle.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSubTitle.AutoEllipsis = True
        Me.lblSubTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblSubTitle.Font = New System.Drawing.Font("Open Sans", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubTitle.ForeColor = System.Drawing.Color.DimGray
        Me.lblSubTitle.Location = New System.Drawing.Point(16, 49)
        Me.lblSubTitle.Margin = New System.Windows.Forms.Padding(0)
        Me.lblSubTitle.Name = "lblSubTitle"
        Me.lblSubTitle.Size = New System.Drawing.Size(155, 14)
        Me.lblSubTitle.TabIndex = 4
        Me.lblSubTitle.Text = "[SubTitle]"
        '
        'panRow
        '
        Me.panRow.BackColor = System.Drawing.Color.Transparent
        Me.panRow.ColumnCount = 1
        Me.panRow.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 300.0!))
        Me.panRow.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.panRow.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panRow.Location = New System.Drawing.Point(175, 0)
        Me.panRow.Margin = New System.Windows.Forms.Padding(0)
        Me.panRow.Name = "panRow"
        Me.panRow.RowCount = 1
        Me.panRow.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panRow.Size = New System.Drawing.Size(468, 91)
        Me.panRow.TabIndex = 8
        '
        'ctlToolTip
        '
        Me.ctlToolTip.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ctlToolTip.ForeColor = System.Drawing.Color.MediumSeaGreen
        Me.ctlToolTip.IsBalloon = True
        '
        'Row
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.panRow)
        Me.Controls.Add(Me.panTitle)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Open Sans", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "Row"
        Me.Size = New System.Drawing.Size(643, 91)
        Me.panTitle.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
