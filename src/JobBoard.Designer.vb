<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JobBoard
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
        Me.components = New System.ComponentModel.Container()
        Me.panRows = New System.Windows.Forms.TableLayoutPanel()
        Me.panBoard = New System.Windows.Forms.Panel()
        Me.panHeader = New System.Windows.Forms.Panel()
        Me.panTitles = New System.Windows.Forms.TableLayoutPanel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.panBoard.SuspendLayout()
        Me.panHeader.SuspendLayout()
        Me.SuspendLayout()
        '
        'panRows
        '
        Me.panRows.AutoSize = True
        Me.panRows.ColumnCount = 1
        Me.panRows.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panRows.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panRows.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.panRows.Location = New System.Drawing.Point(0, 0)
        Me.panRows.Margin = New System.Windows.Forms.Padding(0)
        Me.panRows.Name = "panRows"
        Me.panRows.RowCount = 1
        Me.panRows.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panRows.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panRows.Size = New System.Drawing.Size(337, 251)
        Me.panRows.TabIndex = 8
        '
        'panBoard
        '
        Me.panBoard.AutoScroll = True
        Me.panBoard.Controls.Add(Me.panRows)
        Me.panBoard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panBoard.ForeColor = System.Drawing.Color.Black
        Me.panBoard.Location = New System.Drawing.Point(0, 31)
        Me.panBoard.Name = "panBoard"
        Me.panBoard.Size = New System.Drawing.Size(630, 396)
        Me.panBoard.TabIndex = 10
        '
        'panHeader
        '
        Me.panHeader.BackColor = System.Drawing.Color.WhiteSmoke
        Me.panHeader.BackgroundImage = My.Resources.Resources.employeescreen
        Me.panHeader.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.panHeader.Controls.Add(Me.panTitles)
        Me.panHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.panHeader.Location = New System.Drawing.Point(0, 0)
        Me.panHeader.Name = "panHeader"
        Me.panHeader.Size = New System.Drawing.Size(630, 31)
        Me.panHeader.TabIndex = 9
        '
        'panTitles
        '
        Me.panTitles.BackColor = System.Drawing.Color.Transparent
        Me.panTitles.ColumnCount = 1
        Me.panTitles.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panTitles.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.panTitles.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.panTitles.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.panTitles.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.panTitles.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.panTitles.ForeColor = System.Drawing.Color.Black
        Me.panTitles.Location = New System.Drawing.Point(0, 0)
        Me.panTitles.Name = "panTitles"
        Me.panTitles.RowCount = 1
        Me.panTitles.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panTitles.Size = New System.Drawing.Size(292, 31)
        Me.panTitles.TabIndex = 11
        '
        'ToolTip1
        '
        Me.ToolTip1.BackColor = System.Drawing.Color.White
        Me.ToolTip1.ForeColor = System.Drawing.Color.Black
        Me.ToolTip1.IsBalloon = True
        '
        'JobBoard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.panBoard)
        Me.Controls.Add(Me.panHeader)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Open Sans", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "JobBoard"
        Me.Size = New System.Drawing.Size(630, 427)
        Me.panBoard.ResumeLayout(False)
        Me.panBoard.PerformLayout()
        Me.panHeader.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panRows As TableLayoutPanel
    Friend WithEvents panHeader As System.Windows.Forms.Panel
    Friend WithEvents panTitles As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents panBoard As System.Windows.Forms.Panel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
