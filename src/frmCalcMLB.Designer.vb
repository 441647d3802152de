<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCalcMLB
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCalcMLB))
        Me.Label1 = New System.Windows.Forms.Label
        Me.cbCalcProgeny = New System.Windows.Forms.CheckBox
        Me.tbCodePrefix = New System.Windows.Forms.TextBox
        Me.btnProcess = New System.Windows.Forms.Button
        Me.pbCurrent = New System.Windows.Forms.ProgressBar
        Me.pbOverall = New System.Windows.Forms.ProgressBar
        Me.cmbSiblingMatchField = New System.Windows.Forms.ComboBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.maxProgeny = New System.Windows.Forms.NumericUpDown
        Me.btnExcludeList = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        Me.tbValueSep = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.tbSiblingStoreField = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.tbProgenyStoreField = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.tbMLBTraitCode = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cbCalcSibling = New System.Windows.Forms.CheckBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.lblCurrentActivity = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.cbEnableChanging = New System.Windows.Forms.CheckBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.tbBGC = New System.Windows.Forms.TextBox
        Me.GroupBox1.SuspendLayout()
        CType(Me.maxProgeny, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.MaximumSize = New System.Drawing.Size(600, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(592, 39)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'cbCalcProgeny
        '
        Me.cbCalcProgeny.AutoSize = True
        Me.cbCalcProgeny.Checked = True
        Me.cbCalcProgeny.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbCalcProgeny.Location = New System.Drawing.Point(17, 27)
        Me.cbCalcProgeny.Name = "cbCalcProgeny"
        Me.cbCalcProgeny.Size = New System.Drawing.Size(262, 17)
        Me.cbCalcProgeny.TabIndex = 1
        Me.cbCalcProgeny.Text = "Calculate Progeny Marbling Scores for All Females"
        Me.cbCalcProgeny.UseVisualStyleBackColor = True
        '
        'tbCodePrefix
        '
        Me.tbCodePrefix.Location = New System.Drawing.Point(17, 105)
        Me.tbCodePrefix.Name = "tbCodePrefix"
        Me.tbCodePrefix.Size = New System.Drawing.Size(58, 20)
        Me.tbCodePrefix.TabIndex = 2
        Me.tbCodePrefix.Text = "MB:"
        '
        'btnProcess
        '
        Me.btnProcess.Location = New System.Drawing.Point(15, 249)
        Me.btnProcess.Name = "btnProcess"
        Me.btnProcess.Size = New System.Drawing.Size(168, 36)
        Me.btnProcess.TabIndex = 3
        Me.btnProcess.Text = "Process"
        Me.btnProcess.UseVisualStyleBackColor = True
        '
        'pbCurrent
        '
        Me.pbCurrent.Location = New System.Drawing.Point(17, 48)
        Me.pbCurrent.Name = "pbCurrent"
        Me.pbCurrent.Size = New System.Drawing.Size(558, 23)
        Me.pbCurrent.TabIndex = 4
        '
        'pbOverall
        '
        Me.pbOverall.Location = New System.Drawing.Point(17, 107)
        Me.pbOverall.Name = "pbOverall"
        Me.pbOverall.Size = New System.Drawing.Size(558, 23)
        Me.pbOverall.TabIndex = 5
        '
        'cmbSiblingMatchField
        '
        Me.cmbSiblingMatchField.FormattingEnabled = True
        Me.cmbSiblingMatchField.Items.AddRange(New Object() {"Sire", "Dam"})
        Me.cmbSiblingMatchField.Location = New System.Drawing.Point(17, 73)
        Me.cmbSiblingMatchField.Name = "cmbSiblingMatchField"
        Me.cmbSiblingMatchField.Size = New System.Drawing.Size(58, 21)
        Me.cmbSiblingMatchField.TabIndex = 6
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.tbBGC)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.maxProgeny)
        Me.GroupBox1.Controls.Add(Me.btnExcludeList)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.tbValueSep)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.tbSiblingStoreField)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.tbProgenyStoreField)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.tbMLBTraitCode)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cbCalcSibling)
        Me.GroupBox1.Controls.Add(Me.cbCalcProgeny)
        Me.GroupBox1.Controls.Add(Me.cmbSiblingMatchField)
        Me.GroupBox1.Controls.Add(Me.tbCodePrefix)
        Me.GroupBox1.Location = New System.Drawing.Point(15, 60)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(589, 183)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Calculation Options"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(386, 105)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(132, 13)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "Progeny/Sibling Threshold"
        '
        'maxProgeny
        '
        Me.maxProgeny.Location = New System.Drawing.Point(321, 103)
        Me.maxProgeny.Name = "maxProgeny"
        Me.maxProgeny.Size = New System.Drawing.Size(58, 20)
        Me.maxProgeny.TabIndex = 19
        '
        'btnExcludeList
        '
        Me.btnExcludeList.Location = New System.Drawing.Point(321, 154)
        Me.btnExcludeList.Name = "btnExcludeList"
        Me.btnExcludeList.Size = New System.Drawing.Size(134, 23)
        Me.btnExcludeList.TabIndex = 18
        Me.btnExcludeList.Text = "View/Edit Exclude List"
        Me.btnExcludeList.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(82, 134)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(83, 13)
        Me.Label10.TabIndex = 17
        Me.Label10.Text = "Value Seperator"
        '
        'tbValueSep
        '
        Me.tbValueSep.Location = New System.Drawing.Point(17, 131)
        Me.tbValueSep.Name = "tbValueSep"
        Me.tbValueSep.Size = New System.Drawing.Size(58, 20)
        Me.tbValueSep.TabIndex = 16
        Me.tbValueSep.Text = "-"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(82, 76)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(137, 13)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Parent to Match Siblings on"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(386, 79)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(189, 13)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Field to Store Calculated Sibling Codes"
        '
        'tbSiblingStoreField
        '
        Me.tbSiblingStoreField.Location = New System.Drawing.Point(321, 76)
        Me.tbSiblingStoreField.Name = "tbSiblingStoreField"
        Me.tbSiblingStoreField.Size = New System.Drawing.Size(58, 20)
        Me.tbSiblingStoreField.TabIndex = 13
        Me.tbSiblingStoreField.Text = "SiblingMLBScores"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(386, 55)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(197, 13)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Field to Store Calculated Progeny Codes"
        '
        'tbProgenyStoreField
        '
        Me.tbProgenyStoreField.Location = New System.Drawing.Point(321, 52)
        Me.tbProgenyStoreField.Name = "tbProgenyStoreField"
        Me.tbProgenyStoreField.Size = New System.Drawing.Size(58, 20)
        Me.tbProgenyStoreField.TabIndex = 11
        Me.tbProgenyStoreField.Text = "ProgenyMLBScores"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(386, 31)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(174, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Marbling Trait Code (Trait to Match)"
        '
        'tbMLBTraitCode
        '
        Me.tbMLBTraitCode.Location = New System.Drawing.Point(322, 28)
        Me.tbMLBTraitCode.Name = "tbMLBTraitCode"
        Me.tbMLBTraitCode.Size = New System.Drawing.Size(58, 20)
        Me.tbMLBTraitCode.TabIndex = 9
        Me.tbMLBTraitCode.Text = "MLB"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(82, 108)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(114, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Calculated Code Prefix"
        '
        'cbCalcSibling
        '
        Me.cbCalcSibling.AutoSize = True
        Me.cbCalcSibling.Checked = True
        Me.cbCalcSibling.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbCalcSibling.Location = New System.Drawing.Point(17, 50)
        Me.cbCalcSibling.Name = "cbCalcSibling"
        Me.cbCalcSibling.Size = New System.Drawing.Size(252, 17)
        Me.cbCalcSibling.TabIndex = 7
        Me.cbCalcSibling.Text = "Calculate Sibling Barbling Scores for All Females"
        Me.cbCalcSibling.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(529, 249)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        Me.btnCancel.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblCurrentActivity)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.pbOverall)
        Me.GroupBox2.Controls.Add(Me.pbCurrent)
        Me.GroupBox2.Location = New System.Drawing.Point(15, 291)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(589, 151)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Progress"
        '
        'lblCurrentActivity
        '
        Me.lblCurrentActivity.AutoSize = True
        Me.lblCurrentActivity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrentActivity.Location = New System.Drawing.Point(101, 32)
        Me.lblCurrentActivity.Name = "lblCurrentActivity"
        Me.lblCurrentActivity.Size = New System.Drawing.Size(138, 13)
        Me.lblCurrentActivity.TabIndex = 11
        Me.lblCurrentActivity.Text = "Awaiting Process Command"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(14, 91)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(84, 13)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "Overall Progress"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(14, 32)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(81, 13)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "Current Activity:"
        '
        'cbEnableChanging
        '
        Me.cbEnableChanging.AutoSize = True
        Me.cbEnableChanging.Location = New System.Drawing.Point(435, 48)
        Me.cbEnableChanging.Name = "cbEnableChanging"
        Me.cbEnableChanging.Size = New System.Drawing.Size(169, 17)
        Me.cbEnableChanging.TabIndex = 18
        Me.cbEnableChanging.Text = "Enable Configuration Changes"
        Me.cbEnableChanging.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(82, 160)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(29, 13)
        Me.Label11.TabIndex = 22
        Me.Label11.Text = "BGC"
        '
        'tbBGC
        '
        Me.tbBGC.Location = New System.Drawing.Point(17, 157)
        Me.tbBGC.Name = "tbBGC"
        Me.tbBGC.Size = New System.Drawing.Size(58, 20)
        Me.tbBGC.TabIndex = 21
        Me.tbBGC.Text = "AUSWAG"
        '
        'frmCalcMLB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(620, 451)
        Me.Controls.Add(Me.cbEnableChanging)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnProcess)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmCalcMLB"
        Me.Text = "Parent/Sibling Marbling Score Calculator"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.maxProgeny, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbCalcProgeny As System.Windows.Forms.CheckBox
    Friend WithEvents tbCodePrefix As System.Windows.Forms.TextBox
    Friend WithEvents btnProcess As System.Windows.Forms.Button
    Friend WithEvents pbCurrent As System.Windows.Forms.ProgressBar
    Friend WithEvents pbOverall As System.Windows.Forms.ProgressBar
    Friend WithEvents cmbSiblingMatchField As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tbSiblingStoreField As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tbProgenyStoreField As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tbMLBTraitCode As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbCalcSibling As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents tbValueSep As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblCurrentActivity As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cbEnableChanging As System.Windows.Forms.CheckBox
    Friend WithEvents btnExcludeList As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents maxProgeny As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents tbBGC As System.Windows.Forms.TextBox


End Class
