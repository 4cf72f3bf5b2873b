<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form1 overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.TxtPath = New System.Windows.Forms.TextBox()
        Me.BtnBrowse = New System.Windows.Forms.Button()
        Me.DGV1 = New System.Windows.Forms.DataGridView()
        Me.OldID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NewID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BtnChange = New System.Windows.Forms.Button()
        Me.PB1 = New System.Windows.Forms.ProgressBar()
        Me.TxtLog = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BW = New System.ComponentModel.BackgroundWorker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        CType(Me.DGV1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TxtPath
        '
        Me.TxtPath.Location = New System.Drawing.Point(13, 13)
        Me.TxtPath.Margin = New System.Windows.Forms.Padding(4)
        Me.TxtPath.Name = "TxtPath"
        Me.TxtPath.ReadOnly = True
        Me.TxtPath.Size = New System.Drawing.Size(368, 26)
        Me.TxtPath.TabIndex = 0
        Me.TxtPath.Text = "hello..."
        '
        'BtnBrowse
        '
        Me.BtnBrowse.Location = New System.Drawing.Point(388, 12)
        Me.BtnBrowse.Name = "BtnBrowse"
        Me.BtnBrowse.Size = New System.Drawing.Size(87, 27)
        Me.BtnBrowse.TabIndex = 1
        Me.BtnBrowse.Text = "Browse"
        Me.BtnBrowse.UseVisualStyleBackColor = True
        '
        'DGV1
        '
        Me.DGV1.AllowUserToAddRows = False
        Me.DGV1.AllowUserToDeleteRows = False
        Me.DGV1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.OldID, Me.NewID})
        Me.DGV1.Location = New System.Drawing.Point(13, 46)
        Me.DGV1.Name = "DGV1"
        Me.DGV1.RowHeadersVisible = False
        Me.DGV1.Size = New System.Drawing.Size(215, 276)
        Me.DGV1.TabIndex = 2
        '
        'OldID
        '
        Me.OldID.HeaderText = "Team ID"
        Me.OldID.MaxInputLength = 8
        Me.OldID.Name = "OldID"
        Me.OldID.ReadOnly = True
        Me.OldID.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.OldID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.OldID.Width = 80
        '
        'NewID
        '
        Me.NewID.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.NewID.HeaderText = "New Team ID"
        Me.NewID.MaxInputLength = 10
        Me.NewID.Name = "NewID"
        Me.NewID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'BtnChange
        '
        Me.BtnChange.Enabled = False
        Me.BtnChange.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnChange.Location = New System.Drawing.Point(233, 282)
        Me.BtnChange.Name = "BtnChange"
        Me.BtnChange.Size = New System.Drawing.Size(242, 40)
        Me.BtnChange.TabIndex = 3
        Me.BtnChange.Text = "CHANGE"
        Me.BtnChange.UseVisualStyleBackColor = True
        '
        'PB1
        '
        Me.PB1.Location = New System.Drawing.Point(13, 328)
        Me.PB1.Name = "PB1"
        Me.PB1.Size = New System.Drawing.Size(462, 18)
        Me.PB1.TabIndex = 4
        '
        'TxtLog
        '
        Me.TxtLog.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TxtLog.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLog.Location = New System.Drawing.Point(234, 70)
        Me.TxtLog.Multiline = True
        Me.TxtLog.Name = "TxtLog"
        Me.TxtLog.ReadOnly = True
        Me.TxtLog.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TxtLog.Size = New System.Drawing.Size(241, 206)
        Me.TxtLog.TabIndex = 7
        Me.TxtLog.WordWrap = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(234, 49)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 18)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Logs:"
        '
        'BW
        '
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(306, 349)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(169, 18)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Copyright © 2020 LanriRia"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 349)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(44, 18)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "v1.0.0"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(487, 370)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtLog)
        Me.Controls.Add(Me.PB1)
        Me.Controls.Add(Me.BtnChange)
        Me.Controls.Add(Me.DGV1)
        Me.Controls.Add(Me.BtnBrowse)
        Me.Controls.Add(Me.TxtPath)
        Me.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PES2017 KITS ID CHANGER"
        CType(Me.DGV1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TxtPath As TextBox
    Friend WithEvents BtnBrowse As Button
    Friend WithEvents DGV1 As DataGridView
    Friend WithEvents BtnChange As Button
    Friend WithEvents PB1 As ProgressBar
    Friend WithEvents OldID As DataGridViewTextBoxColumn
    Friend WithEvents NewID As DataGridViewTextBoxColumn
    Friend WithEvents TxtLog As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents BW As System.ComponentModel.BackgroundWorker
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label

End Class
