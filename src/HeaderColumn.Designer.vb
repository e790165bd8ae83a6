<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HeaderColumn
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.panTitle = New System.Windows.Forms.Panel()
        Me.lnkDueIn = New System.Windows.Forms.LinkLabel()
        Me.lnkDueOut = New System.Windows.Forms.LinkLabel()
        Me.lblHours = New System.Windows.Forms.Label()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.panHours = New System.Windows.Forms.TableLayoutPanel()
        Me.lblHour = New System.Windows.Forms.Label()
        Me.panTitle.SuspendLayout()
        Me.panHours.SuspendLayout()
        Me.SuspendLayout()
        '
        'panTitle
        '
        Me.panTitle.BackColor = System.Drawing.Color.Transparent
        Me.panTitle.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.panTitle.Controls.Add(Me.lnkDueIn)
        Me.panTitle.Controls.Add(Me.lnkDueOut)
        Me.panTitle.Controls.Add(Me.lblHours)
        Me.panTitle.Controls.Add(Me.lblHeader)
        Me.panTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.panTitle.Location = New System.Drawing.Point(0, 0)
        Me.panTitle.Name = "panTitle"
        Me.panTitle.Size = New System.Drawing.Size(450, 30)
        Me.panTitle.TabIndex = 3
        '
        'lnkDueIn
        '
        Me.lnkDueIn.ActiveLinkColor = System.Drawing.Color.Black
        Me.lnkDueIn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkDueIn.Font = New System.Drawing.Font("Open Sans Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkDueIn.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(20, Byte), Integer))
        Me.lnkDueIn.Location = New System.Drawing.Point(299, 6)
        Me.lnkDueIn.Name = "lnkDueIn"
        Me.lnkDueIn.Size = New System.Drawing.Size(43, 17)
        Me.lnkDueIn.TabIndex = 4
        Me.lnkDueIn.TabStop = True
        Me.lnkDueIn.Text = "000 in"
        Me.lnkDueIn.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lnkDueIn.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(20, Byte), Integer))
        '
        'lnkDueOut
        '
        Me.lnkDueOut.ActiveLinkColor = System.Drawing.Color.Black
        Me.lnkDueOut.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkDueOut.Font = New System.Drawing.Font("Open Sans Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkDueOut.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(20, Byte), Integer))
        Me.lnkDueOut.Location = New System.Drawing.Point(345, 6)
        Me.lnkDueOut.Name = "lnkDueOut"
        Me.lnkDueOut.Size = New System.Drawing.Size(52, 17)
        Me.lnkDueOut.TabIndex = 3
        Me.lnkDueOut.TabStop = True
        Me.lnkDueOut.Text = "000 out"
        Me.lnkDueOut.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lnkDueOut.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(20, Byte), Integer))
        '
        'lblHours
        '
        Me.lblHours.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHours.BackColor = System.Drawing.Color.Transparent
        Me.lblHours.Font = New System.Drawing.Font("Open Sans Semibold", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHours.ForeColor = System.Drawing.Color.Black
        Me.lblHours.Location = New System.Drawing.Point(392, 6)
        Me.lblHours.Name = "lblHours"
        Me.lblHours.Size = New System.Drawing.Size(55, 17)
        Me.lblHours.TabIndex = 1
        Me.lblHours.Text = "7.25 hrs"
        Me.lblHours.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblHeader
        '
        Me.lblHeader.AutoSize = True
        Me.lblHeader.BackColor = System.Drawing.Color.Transparent
        Me.lblHeader.Font = New System.Drawing.Font("Open Sans", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.ForeColor = System.Drawing.Color.Black
        Me.lblHeader.Location = New System.Drawing.Point(4, 5)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(92, 20)
        Me.lblHeader.TabIndex = 0
        Me.lblHeader.Text = "Header Text"
        '
        'panHours
        '
        Me.panHours.BackColor = System.Drawing.Color.Transparent
        Me.panHours.BackgroundImage = Global.MisaRo.My.Resources.Resources.hoursscreen
        Me.panHours.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.panHours.ColumnCount = 1
        Me.panHours.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panHours.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panHours.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.panHours.Controls.Add(Me.lblHour, 0, 0)
        Me.panHours.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panHours.Location = New System.Drawing.Point(0, 30)
        Me.panHours.Margin = New System.Windows.Forms.Padding(0)
        Me.panHours.Name = "panHours"
        Me.panHours.RowCount = 1
        Me.panHours.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panHours.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panHours.Size = New System.Drawing.Size(450, 25)
        Me.panHours.TabIndex = 4
        '
        'lblHour
        '
        Me.lblHour.BackColor = System.Drawing.Color.Transparent
        Me.lblHour.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblHour.Font = New System.Drawing.Font("Open Sans", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHour.Location = New System.Drawing.Point(0, 0)
        Me.lblHour.Margin = New System.Windows.Forms.Padding(0)
        Me.lblHour.Name = "lblHour"
        Me.lblHour.Size = New System.Drawing.Size(38, 25)
        Me.lblHour.TabIndex = 3
        Me.lblHour.Tag = ""
        Me.lblHour.Text = "7:30"
        Me.lblHour.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'HeaderColumn
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.DarkGray
        Me.Controls.Add(Me.panHours)
        Me.Controls.Add(Me.panTitle)
        Me.Font = New System.Drawing.Font("Open Sans", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "HeaderColumn"
        Me.Size = New System.Drawing.Size(450, 55)
        Me.panTitle.ResumeLayout(False)
        Me.panTitle.PerformLayout()
        Me.panHours.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panTitle As System.Windows.Forms.Panel
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents panHours As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblHour As System.Windows.Forms.Label
    Friend WithEvents lblHours As System.Windows.Forms.Label
    Friend WithEvents lnkDueOut As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkDueIn As System.Windows.Forms.LinkLabel

End Class
