<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.TextBox = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.sndText = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Timer = New System.Windows.Forms.Timer(Me.components)
        Me.Command4 = New System.Windows.Forms.Button()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Command5 = New System.Windows.Forms.Button()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlwaysShowLookupWindowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutoTransferToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FieldToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QTHToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CountyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GridsquareToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IOTAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowAllFieldsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OverWriteOnLogbookUpdateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExpDateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LookupHamQTHVer100ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBox
        '
        Me.TextBox.Location = New System.Drawing.Point(18, 328)
        Me.TextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TextBox.Multiline = True
        Me.TextBox.Name = "TextBox"
        Me.TextBox.Size = New System.Drawing.Size(388, 54)
        Me.TextBox.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 309)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(185, 15)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "This text received from Logger32"
        '
        'sndText
        '
        Me.sndText.Location = New System.Drawing.Point(75, 405)
        Me.sndText.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.sndText.Name = "sndText"
        Me.sndText.Size = New System.Drawing.Size(329, 21)
        Me.sndText.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(117, 386)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(148, 15)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "This text sent to Logger32"
        '
        'Command1
        '
        Me.Command1.Location = New System.Drawing.Point(18, 400)
        Me.Command1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(51, 26)
        Me.Command1.TabIndex = 5
        Me.Command1.Text = "Send"
        Me.Command1.UseVisualStyleBackColor = True
        '
        'Command4
        '
        Me.Command4.Location = New System.Drawing.Point(8, 434)
        Me.Command4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Command4.Name = "Command4"
        Me.Command4.Size = New System.Drawing.Size(191, 26)
        Me.Command4.TabIndex = 9
        Me.Command4.Text = "L32 Release Radio Control"
        Me.Command4.UseVisualStyleBackColor = True
        '
        'Command3
        '
        Me.Command3.Location = New System.Drawing.Point(206, 434)
        Me.Command3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Command3.Name = "Command3"
        Me.Command3.Size = New System.Drawing.Size(190, 26)
        Me.Command3.TabIndex = 10
        Me.Command3.Text = "L32 Assume Radio Control"
        Me.Command3.UseVisualStyleBackColor = True
        '
        'Command2
        '
        Me.Command2.Location = New System.Drawing.Point(8, 468)
        Me.Command2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Command2.Name = "Command2"
        Me.Command2.Size = New System.Drawing.Size(191, 26)
        Me.Command2.TabIndex = 11
        Me.Command2.Text = "Send message 25 and 26 ON"
        Me.Command2.UseVisualStyleBackColor = True
        '
        'Command5
        '
        Me.Command5.Location = New System.Drawing.Point(205, 468)
        Me.Command5.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Command5.Name = "Command5"
        Me.Command5.Size = New System.Drawing.Size(191, 26)
        Me.Command5.TabIndex = 12
        Me.Command5.Text = "Send message 25 and 26 OFF"
        Me.Command5.UseVisualStyleBackColor = True
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Location = New System.Drawing.Point(22, 251)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(379, 55)
        Me.RichTextBox1.TabIndex = 13
        Me.RichTextBox1.Text = ""
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Location = New System.Drawing.Point(1, 86)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(301, 69)
        Me.WebBrowser1.TabIndex = 15
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(1, 161)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox1.Size = New System.Drawing.Size(314, 84)
        Me.TextBox1.TabIndex = 16
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Red
        Me.Label4.Location = New System.Drawing.Point(1, 23)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(199, 15)
        Me.Label4.TabIndex = 17
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetupToolStripMenuItem, Me.AlwaysShowLookupWindowToolStripMenuItem, Me.AutoTransferToolStripMenuItem, Me.FieldToolStripMenuItem, Me.ShowAllFieldsToolStripMenuItem, Me.OverWriteOnLogbookUpdateToolStripMenuItem, Me.ExpDateToolStripMenuItem, Me.LookupHamQTHVer100ToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(238, 180)
        '
        'SetupToolStripMenuItem
        '
        Me.SetupToolStripMenuItem.Name = "SetupToolStripMenuItem"
        Me.SetupToolStripMenuItem.Size = New System.Drawing.Size(237, 22)
        Me.SetupToolStripMenuItem.Text = "Setup"
        '
        'AlwaysShowLookupWindowToolStripMenuItem
        '
        Me.AlwaysShowLookupWindowToolStripMenuItem.Checked = My.MySettings.Default.AlwaysShowLookupWindow
        Me.AlwaysShowLookupWindowToolStripMenuItem.CheckOnClick = True
        Me.AlwaysShowLookupWindowToolStripMenuItem.Name = "AlwaysShowLookupWindowToolStripMenuItem"
        Me.AlwaysShowLookupWindowToolStripMenuItem.Size = New System.Drawing.Size(237, 22)
        Me.AlwaysShowLookupWindowToolStripMenuItem.Text = "Always show lookup window"
        '
        'AutoTransferToolStripMenuItem
        '
        Me.AutoTransferToolStripMenuItem.Checked = My.MySettings.Default.AutoTransfer
        Me.AutoTransferToolStripMenuItem.CheckOnClick = True
        Me.AutoTransferToolStripMenuItem.Name = "AutoTransferToolStripMenuItem"
        Me.AutoTransferToolStripMenuItem.Size = New System.Drawing.Size(237, 22)
        Me.AutoTransferToolStripMenuItem.Text = "Auto transfer"
        '
        'FieldToolStripMenuItem
        '
        Me.FieldToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NameToolStripMenuItem, Me.QTHToolStripMenuItem, Me.StateToolStripMenuItem, Me.CountyToolStripMenuItem, Me.GridsquareToolStripMenuItem, Me.IOTAToolStripMenuItem})
        Me.FieldToolStripMenuItem.Name = "FieldToolStripMenuItem"
        Me.FieldToolStripMenuItem.Size = New System.Drawing.Size(237, 22)
        Me.FieldToolStripMenuItem.Text = "Fields to transfer"
        '
        'NameToolStripMenuItem
        '
        Me.NameToolStripMenuItem.Checked = My.MySettings.Default.hisName
        Me.NameToolStripMenuItem.CheckOnClick = True
        Me.NameToolStripMenuItem.Name = "NameToolStripMenuItem"
        Me.NameToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.NameToolStripMenuItem.Text = "Name"
        '
        'QTHToolStripMenuItem
        '
        Me.QTHToolStripMenuItem.Checked = My.MySettings.Default.hisQTH
        Me.QTHToolStripMenuItem.CheckOnClick = True
        Me.QTHToolStripMenuItem.Name = "QTHToolStripMenuItem"
        Me.QTHToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.QTHToolStripMenuItem.Text = "QTH"
        '
        'StateToolStripMenuItem
        '
        Me.StateToolStripMenuItem.Checked = My.MySettings.Default.USState
        Me.StateToolStripMenuItem.CheckOnClick = True
        Me.StateToolStripMenuItem.Name = "StateToolStripMenuItem"
        Me.StateToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.StateToolStripMenuItem.Text = "State"
        '
        'CountyToolStripMenuItem
        '
        Me.CountyToolStripMenuItem.Checked = My.MySettings.Default.USCounty
        Me.CountyToolStripMenuItem.CheckOnClick = True
        Me.CountyToolStripMenuItem.Name = "CountyToolStripMenuItem"
        Me.CountyToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.CountyToolStripMenuItem.Text = "County"
        '
        'GridsquareToolStripMenuItem
        '
        Me.GridsquareToolStripMenuItem.Checked = My.MySettings.Default.Gridsquare
        Me.GridsquareToolStripMenuItem.CheckOnClick = True
        Me.GridsquareToolStripMenuItem.Name = "GridsquareToolStripMenuItem"
        Me.GridsquareToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.GridsquareToolStripMenuItem.Text = "Gridsquare"
        '
        'IOTAToolStripMenuItem
        '
        Me.IOTAToolStripMenuItem.Checked = My.MySettings.Default.IOTA
        Me.IOTAToolStripMenuItem.CheckOnClick = True
        Me.IOTAToolStripMenuItem.Name = "IOTAToolStripMenuItem"
        Me.IOTAToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.IOTAToolStripMenuItem.Text = "IOTA"
        '
        'ShowAllFieldsToolStripMenuItem
        '
        Me.ShowAllFieldsToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ShowAllFieldsToolStripMenuItem.Checked = My.MySettings.Default.ShowAll
        Me.ShowAllFieldsToolStripMenuItem.CheckOnClick = True
        Me.ShowAllFieldsToolStripMenuItem.Name = "ShowAllFieldsToolStripMenuItem"
        Me.ShowAllFieldsToolStripMenuItem.Size = New System.Drawing.Size(237, 22)
        Me.ShowAllFieldsToolStripMenuItem.Text = "Show all fields"
        '
        'OverWriteOnLogbookUpdateToolStripMenuItem
        '
        Me.OverWriteOnLogbookUpdateToolStripMenuItem.Checked = My.MySettings.Default.OverWrite
        Me.OverWriteOnLogbookUpdateToolStripMenuItem.CheckOnClick = True
        Me.OverWriteOnLogbookUpdateToolStripMenuItem.Name = "OverWriteOnLogbookUpdateToolStripMenuItem"
        Me.OverWriteOnLogbookUpdateToolStripMenuItem.Size = New System.Drawing.Size(237, 22)
        Me.OverWriteOnLogbookUpdateToolStripMenuItem.Text = "Over write on Logbook update"
        '
        'ExpDateToolStripMenuItem
        '
        Me.ExpDateToolStripMenuItem.Name = "ExpDateToolStripMenuItem"
        Me.ExpDateToolStripMenuItem.Size = New System.Drawing.Size(237, 22)
        Me.ExpDateToolStripMenuItem.Text = "Exp date"
        '
        'LookupHamQTHVer100ToolStripMenuItem
        '
        Me.LookupHamQTHVer100ToolStripMenuItem.Name = "LookupHamQTHVer100ToolStripMenuItem"
        Me.LookupHamQTHVer100ToolStripMenuItem.Size = New System.Drawing.Size(237, 22)
        Me.LookupHamQTHVer100ToolStripMenuItem.Text = "LookupQRZ ver1.08"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label5.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(42, 1)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(133, 18)
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "LookupQRZ"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(170, 1)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(30, 18)
        Me.Label6.TabIndex = 20
        Me.Label6.Text = "X"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(1, 1)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 18)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "L32"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(317, 114)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(72, 21)
        Me.Button1.TabIndex = 22
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'Timer2
        '
        Me.Timer2.Interval = 500
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightYellow
        Me.ClientSize = New System.Drawing.Size(202, 43)
        Me.ControlBox = False
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.WebBrowser1)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Controls.Add(Me.Command5)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.Command3)
        Me.Controls.Add(Me.Command4)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.sndText)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBox)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("Location", My.MySettings.Default, "Location", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.DataBindings.Add(New System.Windows.Forms.Binding("FormBorderStyle", My.MySettings.Default, "Size", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = My.MySettings.Default.Size
        Me.Location = My.MySettings.Default.Location
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.TopMost = True
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents sndText As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Command1 As System.Windows.Forms.Button
    Friend WithEvents Timer As System.Windows.Forms.Timer
    Friend WithEvents Command4 As System.Windows.Forms.Button
    Friend WithEvents Command3 As System.Windows.Forms.Button
    Friend WithEvents Command2 As System.Windows.Forms.Button
    Friend WithEvents Command5 As System.Windows.Forms.Button
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SetupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents AlwaysShowLookupWindowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AutoTransferToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FieldToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents QTHToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CountyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GridsquareToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IOTAToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OverWriteOnLogbookUpdateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LookupHamQTHVer100ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExpDateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowAllFieldsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
