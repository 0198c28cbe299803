<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class Form1
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents WriteAll As System.Windows.Forms.Button
	Public WithEvents WriteBtn As System.Windows.Forms.Button
	Public WithEvents Address As System.Windows.Forms.TextBox
	Public WithEvents WriteData As System.Windows.Forms.TextBox
	Public WithEvents EraseAll As System.Windows.Forms.Button
	Public WithEvents Read As System.Windows.Forms.Button
	Public WithEvents Text1 As System.Windows.Forms.TextBox
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.WriteAll = New System.Windows.Forms.Button
		Me.WriteBtn = New System.Windows.Forms.Button
		Me.Address = New System.Windows.Forms.TextBox
		Me.WriteData = New System.Windows.Forms.TextBox
		Me.EraseAll = New System.Windows.Forms.Button
		Me.Read = New System.Windows.Forms.Button
		Me.Text1 = New System.Windows.Forms.TextBox
		Me.Label6 = New System.Windows.Forms.Label
		Me.Label5 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.SuspendLayout()
		'
		'WriteAll
		'
		Me.WriteAll.BackColor = System.Drawing.SystemColors.Control
		Me.WriteAll.Cursor = System.Windows.Forms.Cursors.Default
		Me.WriteAll.ForeColor = System.Drawing.SystemColors.ControlText
		Me.WriteAll.Location = New System.Drawing.Point(12, 68)
		Me.WriteAll.Name = "WriteAll"
		Me.WriteAll.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.WriteAll.Size = New System.Drawing.Size(65, 25)
		Me.WriteAll.TabIndex = 8
		Me.WriteAll.Text = "WriteAll"
		Me.WriteAll.UseVisualStyleBackColor = False
		'
		'WriteBtn
		'
		Me.WriteBtn.BackColor = System.Drawing.SystemColors.Control
		Me.WriteBtn.Cursor = System.Windows.Forms.Cursors.Default
		Me.WriteBtn.ForeColor = System.Drawing.SystemColors.ControlText
		Me.WriteBtn.Location = New System.Drawing.Point(12, 100)
		Me.WriteBtn.Name = "WriteBtn"
		Me.WriteBtn.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.WriteBtn.Size = New System.Drawing.Size(65, 25)
		Me.WriteBtn.TabIndex = 7
		Me.WriteBtn.Text = "Write"
		Me.WriteBtn.UseVisualStyleBackColor = False
		'
		'Address
		'
		Me.Address.AcceptsReturn = True
		Me.Address.BackColor = System.Drawing.SystemColors.Window
		Me.Address.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Address.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Address.Location = New System.Drawing.Point(168, 128)
		Me.Address.MaxLength = 4
		Me.Address.Name = "Address"
		Me.Address.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Address.Size = New System.Drawing.Size(61, 19)
		Me.Address.TabIndex = 5
		Me.Address.Text = "0"
		Me.Address.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'WriteData
		'
		Me.WriteData.AcceptsReturn = True
		Me.WriteData.BackColor = System.Drawing.SystemColors.Window
		Me.WriteData.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.WriteData.ForeColor = System.Drawing.SystemColors.WindowText
		Me.WriteData.Location = New System.Drawing.Point(168, 148)
		Me.WriteData.MaxLength = 4
		Me.WriteData.Name = "WriteData"
		Me.WriteData.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.WriteData.Size = New System.Drawing.Size(61, 19)
		Me.WriteData.TabIndex = 3
		Me.WriteData.Text = "0"
		Me.WriteData.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'EraseAll
		'
		Me.EraseAll.BackColor = System.Drawing.SystemColors.Control
		Me.EraseAll.Cursor = System.Windows.Forms.Cursors.Default
		Me.EraseAll.ForeColor = System.Drawing.SystemColors.ControlText
		Me.EraseAll.Location = New System.Drawing.Point(12, 36)
		Me.EraseAll.Name = "EraseAll"
		Me.EraseAll.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.EraseAll.Size = New System.Drawing.Size(65, 25)
		Me.EraseAll.TabIndex = 2
		Me.EraseAll.Text = "EraseAll"
		Me.EraseAll.UseVisualStyleBackColor = False
		'
		'Read
		'
		Me.Read.BackColor = System.Drawing.SystemColors.Control
		Me.Read.Cursor = System.Windows.Forms.Cursors.Default
		Me.Read.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Read.Location = New System.Drawing.Point(12, 4)
		Me.Read.Name = "Read"
		Me.Read.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Read.Size = New System.Drawing.Size(65, 25)
		Me.Read.TabIndex = 1
		Me.Read.Text = "ReadAll"
		Me.Read.UseVisualStyleBackColor = False
		'
		'Text1
		'
		Me.Text1.AcceptsReturn = True
		Me.Text1.BackColor = System.Drawing.SystemColors.Window
		Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text1.Location = New System.Drawing.Point(4, 176)
		Me.Text1.MaxLength = 0
		Me.Text1.Multiline = True
		Me.Text1.Name = "Text1"
		Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text1.Size = New System.Drawing.Size(245, 137)
		Me.Text1.TabIndex = 0
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.SystemColors.Control
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label6.Location = New System.Drawing.Point(80, 104)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(169, 13)
		Me.Label6.TabIndex = 12
		Me.Label6.Text = "Address に Data を書く"
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.SystemColors.Control
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(80, 76)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(169, 13)
		Me.Label5.TabIndex = 11
		Me.Label5.Text = "全ての領域を Data とする"
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.SystemColors.Control
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(80, 12)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(169, 13)
		Me.Label4.TabIndex = 10
		Me.Label4.Text = "全て読みだし"
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(80, 44)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(169, 13)
		Me.Label3.TabIndex = 9
		Me.Label3.Text = "全て消去"
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(80, 132)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(77, 13)
		Me.Label2.TabIndex = 6
		Me.Label2.Text = "Address(HEX)"
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(80, 152)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(81, 13)
		Me.Label1.TabIndex = 4
		Me.Label1.Text = "Data(HEX)"
		'
		'Form1
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(256, 319)
		Me.Controls.Add(Me.WriteAll)
		Me.Controls.Add(Me.WriteBtn)
		Me.Controls.Add(Me.Address)
		Me.Controls.Add(Me.WriteData)
		Me.Controls.Add(Me.EraseAll)
		Me.Controls.Add(Me.Read)
		Me.Controls.Add(Me.Text1)
		Me.Controls.Add(Me.Label6)
		Me.Controls.Add(Me.Label5)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Location = New System.Drawing.Point(4, 23)
		Me.Name = "Form1"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text = "93C46 SAMPLE"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
End Class
