<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JobRow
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
        Me.panTitles = New System.Windows.Forms.TableLayoutPanel()
        Me.ctlToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.rcTasks1 = New MisaRo.JobRowColumn()
        Me.rcTasks2 = New MisaRo.JobRowColumn()
        Me.SuspendLayout()
        '
        'panTitles
        '
        Me.panTitles.BackColor = System.Drawing.Color.Transparent
        Me.panTitles.ColumnCount = 1
        Me.panTitles.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panTitles.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.panTitles.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.panTitles.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.panTitles.Dock = System.Windows.Forms.DockStyle.Left
        Me.panTitles.ForeColor = System.Drawing.Color.Black
        Me.panTitles.Location = New System.Drawing.Point(0, 0)
        Me.panTitles.Name = "panTitles"
        Me.panTitles.RowCount = 1
        Me.panTitles.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panTitles.Size = New System.Drawing.Size(66, 40)
        Me.panTitles.TabIndex = 9
        '
        'ctlToolTip
        '
        Me.ctlToolTip.IsBalloon = True
        '
        'rcTasks1
        '
        Me.rcTasks1.AllowDrop = True
        Me.rcTasks1.AutoSize = True
        Me.rcTasks1.BackColor = System.Drawing.Color.Transparent
        Me.rcTasks1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.rcTasks1.DayDate = New Date(CType(0, Long))
        Me.rcTasks1.Dock = System.Windows.Forms.DockStyle.Left
        Me.rcTasks1.Font = New System.Drawing.Font("Open Sans", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rcTasks1.Location = New System.Drawing.Point(66, 0)
        Me.rcTasks1.Margin = New System.Windows.Forms.Padding(0)
        Me.rcTasks1.Name = "rcTasks1"
        Me.rcTasks1.Padding = New System.Windows.Forms.Padding(0, 0, 20, 0)
        Me.rcTasks1.ParentID = 0
        Me.rcTasks1.Size = New System.Drawing.Size(26, 40)
        Me.rcTasks1.TabIndex = 10
        '
        'rcTasks2
        '
        Me.rcTasks2.AllowDrop = True
        Me.rcTasks2.AutoSize = True
        Me.rcTasks2.BackColor = System.Drawing.Color.Transparent
        Me.rcTasks2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.rcTasks2.DayDate = New Date(CType(0, Long))
        Me.rcTasks2.Dock = System.Windows.Forms.DockStyle.Left
        Me.rcTasks2.Font = New System.Drawing.Font("Open Sans", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rcTasks2.Location = New System.Drawing.Point(92, 0)
        Me.rcTasks2.Margin = New System.Windows.Forms.Padding(0)
        Me.rcTasks2.Name = "rcTasks2"
        Me.rcTasks2.ParentID = 0
        Me.rcTasks2.Size = New System.Drawing.Size(6, 40)
        Me.rcTasks2.TabIndex = 11
        '
        'JobRow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImage = My.Resources.Resources.jobrowbg
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.rcTasks2)
        Me.Controls.Add(Me.rcTasks1)
        Me.Controls.Add(Me.panTitles)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Open Sans", 8.25!)
        Me.ForeColor = System.Drawing.Color.Black
        Me.Name = "JobRow"
        Me.Size = New System.Drawing.Size(164, 40)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents panTitles As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents rcTasks1 As MisaRo.JobRowColumn
    Friend WithEvents ctlToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents rcTasks2 As MisaRo.JobRowColumn

End Class
