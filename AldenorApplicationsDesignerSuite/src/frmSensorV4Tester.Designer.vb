<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSensorV4Tester
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents nudConfiguration As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudNumberIoPoints As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkIsLoopPowered As System.Windows.Forms.CheckBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents nudNumberOfTerminals As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkShowResistor1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowResistor2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowResistor3 As System.Windows.Forms.CheckBox
    Friend WithEvents nudMountingLocation As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkShowOnlyTerminals As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents optRelayConfiguration12 As System.Windows.Forms.RadioButton
    Friend WithEvents optRelayConfiguration11 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents optRelayConfiguration22 As System.Windows.Forms.RadioButton
    Friend WithEvents optRelayConfiguration21 As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cbxIoType1 As System.Windows.Forms.ComboBox
    Friend WithEvents cbxIoType2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cbxIoType3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chkShowCommunicationTerminals As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowDifferentialTerminals As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowPower1 As System.Windows.Forms.CheckBox
    Friend WithEvents nudIoContacts1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudIoContacts2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudIoContacts3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnValidateDatabase As System.Windows.Forms.Button
    Friend WithEvents chkShowPower2 As System.Windows.Forms.CheckBox

    'Required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.nudConfiguration = New System.Windows.Forms.NumericUpDown
        Me.nudNumberIoPoints = New System.Windows.Forms.NumericUpDown
        Me.Label2 = New System.Windows.Forms.Label
        Me.nudNumberOfTerminals = New System.Windows.Forms.NumericUpDown
        Me.Label3 = New System.Windows.Forms.Label
        Me.chkShowPower1 = New System.Windows.Forms.CheckBox
        Me.chkIsLoopPowered = New System.Windows.Forms.CheckBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.nudMountingLocation = New System.Windows.Forms.NumericUpDown
        Me.Label4 = New System.Windows.Forms.Label
        Me.chkShowResistor1 = New System.Windows.Forms.CheckBox
        Me.chkShowResistor2 = New System.Windows.Forms.CheckBox
        Me.chkShowResistor3 = New System.Windows.Forms.CheckBox
        Me.chkShowOnlyTerminals = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.optRelayConfiguration12 = New System.Windows.Forms.RadioButton
        Me.optRelayConfiguration11 = New System.Windows.Forms.RadioButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.optRelayConfiguration22 = New System.Windows.Forms.RadioButton
        Me.optRelayConfiguration21 = New System.Windows.Forms.RadioButton
        Me.Label5 = New System.Windows.Forms.Label
        Me.cbxIoType1 = New System.Windows.Forms.ComboBox
        Me.cbxIoType2 = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.cbxIoType3 = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.chkShowCommunicationTerminals = New System.Windows.Forms.CheckBox
        Me.chkShowDifferentialTerminals = New System.Windows.Forms.CheckBox
        Me.chkShowPower2 = New System.Windows.Forms.CheckBox
        Me.nudIoContacts1 = New System.Windows.Forms.NumericUpDown
        Me.nudIoContacts2 = New System.Windows.Forms.NumericUpDown
        Me.nudIoContacts3 = New System.Windows.Forms.NumericUpDown
        Me.btnValidateDatabase = New System.Windows.Forms.Button
        CType(Me.nudConfiguration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudNumberIoPoints, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudNumberOfTerminals, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMountingLocation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.nudIoContacts1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudIoContacts2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudIoContacts3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Configuration:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudConfiguration
        '
        Me.nudConfiguration.Location = New System.Drawing.Point(120, 24)
        Me.nudConfiguration.Maximum = New Decimal(New Integer() {7, 0, 0, 0})
        Me.nudConfiguration.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudConfiguration.Name = "nudConfiguration"
        Me.nudConfiguration.Size = New System.Drawing.Size(48, 20)
        Me.nudConfiguration.TabIndex = 1
        Me.nudConfiguration.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'nudNumberIoPoints
        '
        Me.nudNumberIoPoints.Location = New System.Drawing.Point(120, 48)
        Me.nudNumberIoPoints.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.nudNumberIoPoints.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudNumberIoPoints.Name = "nudNumberIoPoints"
        Me.nudNumberIoPoints.Size = New System.Drawing.Size(48, 20)
        Me.nudNumberIoPoints.TabIndex = 3
        Me.nudNumberIoPoints.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "# I/O Points:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudNumberOfTerminals
        '
        Me.nudNumberOfTerminals.Location = New System.Drawing.Point(120, 72)
        Me.nudNumberOfTerminals.Maximum = New Decimal(New Integer() {13, 0, 0, 0})
        Me.nudNumberOfTerminals.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudNumberOfTerminals.Name = "nudNumberOfTerminals"
        Me.nudNumberOfTerminals.Size = New System.Drawing.Size(48, 20)
        Me.nudNumberOfTerminals.TabIndex = 5
        Me.nudNumberOfTerminals.Value = New Decimal(New Integer() {12, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(16, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 16)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "# Terminals:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkShowPower1
        '
        Me.chkShowPower1.Location = New System.Drawing.Point(208, 24)
        Me.chkShowPower1.Name = "chkShowPower1"
        Me.chkShowPower1.Size = New System.Drawing.Size(104, 16)
        Me.chkShowPower1.TabIndex = 6
        Me.chkShowPower1.Text = "Show Power 1"
        '
        'chkIsLoopPowered
        '
        Me.chkIsLoopPowered.Location = New System.Drawing.Point(208, 72)
        Me.chkIsLoopPowered.Name = "chkIsLoopPowered"
        Me.chkIsLoopPowered.Size = New System.Drawing.Size(120, 16)
        Me.chkIsLoopPowered.TabIndex = 7
        Me.chkIsLoopPowered.Text = "Is Loop Powered"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(267, 320)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(72, 24)
        Me.btnOK.TabIndex = 8
        Me.btnOK.Text = "Update"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(347, 320)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(72, 24)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "Cancel"
        '
        'nudMountingLocation
        '
        Me.nudMountingLocation.Location = New System.Drawing.Point(120, 96)
        Me.nudMountingLocation.Maximum = New Decimal(New Integer() {7, 0, 0, 0})
        Me.nudMountingLocation.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudMountingLocation.Name = "nudMountingLocation"
        Me.nudMountingLocation.Size = New System.Drawing.Size(48, 20)
        Me.nudMountingLocation.TabIndex = 11
        Me.nudMountingLocation.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 96)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(104, 16)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Mounting Location"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkShowResistor1
        '
        Me.chkShowResistor1.Checked = True
        Me.chkShowResistor1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowResistor1.Location = New System.Drawing.Point(248, 184)
        Me.chkShowResistor1.Name = "chkShowResistor1"
        Me.chkShowResistor1.Size = New System.Drawing.Size(112, 16)
        Me.chkShowResistor1.TabIndex = 12
        Me.chkShowResistor1.Text = "Show Resistor 1"
        '
        'chkShowResistor2
        '
        Me.chkShowResistor2.Checked = True
        Me.chkShowResistor2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowResistor2.Location = New System.Drawing.Point(248, 200)
        Me.chkShowResistor2.Name = "chkShowResistor2"
        Me.chkShowResistor2.Size = New System.Drawing.Size(112, 16)
        Me.chkShowResistor2.TabIndex = 13
        Me.chkShowResistor2.Text = "Show Resistor 2"
        '
        'chkShowResistor3
        '
        Me.chkShowResistor3.Checked = True
        Me.chkShowResistor3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowResistor3.Location = New System.Drawing.Point(248, 216)
        Me.chkShowResistor3.Name = "chkShowResistor3"
        Me.chkShowResistor3.Size = New System.Drawing.Size(112, 16)
        Me.chkShowResistor3.TabIndex = 14
        Me.chkShowResistor3.Text = "Show Resistor 3"
        '
        'chkShowOnlyTerminals
        '
        Me.chkShowOnlyTerminals.Location = New System.Drawing.Point(208, 96)
        Me.chkShowOnlyTerminals.Name = "chkShowOnlyTerminals"
        Me.chkShowOnlyTerminals.Size = New System.Drawing.Size(144, 16)
        Me.chkShowOnlyTerminals.TabIndex = 15
        Me.chkShowOnlyTerminals.Text = "Show Only Terminals"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.optRelayConfiguration12)
        Me.GroupBox1.Controls.Add(Me.optRelayConfiguration11)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 168)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(168, 48)
        Me.GroupBox1.TabIndex = 19
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Relay Configuration 1"
        '
        'optRelayConfiguration12
        '
        Me.optRelayConfiguration12.Location = New System.Drawing.Point(88, 20)
        Me.optRelayConfiguration12.Name = "optRelayConfiguration12"
        Me.optRelayConfiguration12.Size = New System.Drawing.Size(72, 24)
        Me.optRelayConfiguration12.TabIndex = 20
        Me.optRelayConfiguration12.Text = "Right (2)"
        '
        'optRelayConfiguration11
        '
        Me.optRelayConfiguration11.Checked = True
        Me.optRelayConfiguration11.Location = New System.Drawing.Point(16, 24)
        Me.optRelayConfiguration11.Name = "optRelayConfiguration11"
        Me.optRelayConfiguration11.Size = New System.Drawing.Size(72, 16)
        Me.optRelayConfiguration11.TabIndex = 19
        Me.optRelayConfiguration11.TabStop = True
        Me.optRelayConfiguration11.Text = "Left (1)"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.optRelayConfiguration22)
        Me.GroupBox2.Controls.Add(Me.optRelayConfiguration21)
        Me.GroupBox2.Location = New System.Drawing.Point(16, 224)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(168, 48)
        Me.GroupBox2.TabIndex = 20
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Relay Configuration 2"
        '
        'optRelayConfiguration22
        '
        Me.optRelayConfiguration22.Checked = True
        Me.optRelayConfiguration22.Location = New System.Drawing.Point(88, 20)
        Me.optRelayConfiguration22.Name = "optRelayConfiguration22"
        Me.optRelayConfiguration22.Size = New System.Drawing.Size(72, 24)
        Me.optRelayConfiguration22.TabIndex = 20
        Me.optRelayConfiguration22.TabStop = True
        Me.optRelayConfiguration22.Text = "Right (2)"
        '
        'optRelayConfiguration21
        '
        Me.optRelayConfiguration21.Location = New System.Drawing.Point(16, 24)
        Me.optRelayConfiguration21.Name = "optRelayConfiguration21"
        Me.optRelayConfiguration21.Size = New System.Drawing.Size(72, 16)
        Me.optRelayConfiguration21.TabIndex = 19
        Me.optRelayConfiguration21.Text = "Left (1)"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(232, 240)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 16)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "IO Type 1:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbxIoType1
        '
        Me.cbxIoType1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxIoType1.Items.AddRange(New Object() {"AI", "DI"})
        Me.cbxIoType1.Location = New System.Drawing.Point(304, 240)
        Me.cbxIoType1.Name = "cbxIoType1"
        Me.cbxIoType1.Size = New System.Drawing.Size(56, 21)
        Me.cbxIoType1.TabIndex = 22
        '
        'cbxIoType2
        '
        Me.cbxIoType2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxIoType2.Items.AddRange(New Object() {"AI", "DI"})
        Me.cbxIoType2.Location = New System.Drawing.Point(304, 264)
        Me.cbxIoType2.Name = "cbxIoType2"
        Me.cbxIoType2.Size = New System.Drawing.Size(56, 21)
        Me.cbxIoType2.TabIndex = 24
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(232, 264)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 16)
        Me.Label6.TabIndex = 23
        Me.Label6.Text = "IO Type 2:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbxIoType3
        '
        Me.cbxIoType3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxIoType3.Items.AddRange(New Object() {"AI", "DI"})
        Me.cbxIoType3.Location = New System.Drawing.Point(304, 288)
        Me.cbxIoType3.Name = "cbxIoType3"
        Me.cbxIoType3.Size = New System.Drawing.Size(56, 21)
        Me.cbxIoType3.TabIndex = 26
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(232, 288)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(64, 16)
        Me.Label7.TabIndex = 25
        Me.Label7.Text = "IO Type 3:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkShowCommunicationTerminals
        '
        Me.chkShowCommunicationTerminals.Location = New System.Drawing.Point(208, 120)
        Me.chkShowCommunicationTerminals.Name = "chkShowCommunicationTerminals"
        Me.chkShowCommunicationTerminals.Size = New System.Drawing.Size(144, 16)
        Me.chkShowCommunicationTerminals.TabIndex = 27
        Me.chkShowCommunicationTerminals.Text = "Show Comm Terminals"
        '
        'chkShowDifferentialTerminals
        '
        Me.chkShowDifferentialTerminals.Location = New System.Drawing.Point(208, 144)
        Me.chkShowDifferentialTerminals.Name = "chkShowDifferentialTerminals"
        Me.chkShowDifferentialTerminals.Size = New System.Drawing.Size(168, 16)
        Me.chkShowDifferentialTerminals.TabIndex = 28
        Me.chkShowDifferentialTerminals.Text = "Show Differential Terminals"
        '
        'chkShowPower2
        '
        Me.chkShowPower2.Location = New System.Drawing.Point(208, 48)
        Me.chkShowPower2.Name = "chkShowPower2"
        Me.chkShowPower2.Size = New System.Drawing.Size(104, 16)
        Me.chkShowPower2.TabIndex = 29
        Me.chkShowPower2.Text = "Show Power 2"
        '
        'nudIoContacts1
        '
        Me.nudIoContacts1.Location = New System.Drawing.Point(366, 240)
        Me.nudIoContacts1.Name = "nudIoContacts1"
        Me.nudIoContacts1.Size = New System.Drawing.Size(44, 20)
        Me.nudIoContacts1.TabIndex = 30
        Me.nudIoContacts1.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'nudIoContacts2
        '
        Me.nudIoContacts2.Location = New System.Drawing.Point(366, 264)
        Me.nudIoContacts2.Name = "nudIoContacts2"
        Me.nudIoContacts2.Size = New System.Drawing.Size(44, 20)
        Me.nudIoContacts2.TabIndex = 31
        Me.nudIoContacts2.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'nudIoContacts3
        '
        Me.nudIoContacts3.Location = New System.Drawing.Point(366, 288)
        Me.nudIoContacts3.Name = "nudIoContacts3"
        Me.nudIoContacts3.Size = New System.Drawing.Size(44, 20)
        Me.nudIoContacts3.TabIndex = 32
        Me.nudIoContacts3.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'btnValidateDatabase
        '
        Me.btnValidateDatabase.Location = New System.Drawing.Point(11, 320)
        Me.btnValidateDatabase.Name = "btnValidateDatabase"
        Me.btnValidateDatabase.Size = New System.Drawing.Size(110, 23)
        Me.btnValidateDatabase.TabIndex = 33
        Me.btnValidateDatabase.Text = "Validate Database"
        Me.btnValidateDatabase.UseVisualStyleBackColor = True
        '
        'frmSensorV4Tester
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(427, 350)
        Me.Controls.Add(Me.btnValidateDatabase)
        Me.Controls.Add(Me.nudIoContacts3)
        Me.Controls.Add(Me.nudIoContacts2)
        Me.Controls.Add(Me.nudIoContacts1)
        Me.Controls.Add(Me.chkShowPower2)
        Me.Controls.Add(Me.chkShowDifferentialTerminals)
        Me.Controls.Add(Me.chkShowCommunicationTerminals)
        Me.Controls.Add(Me.cbxIoType3)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cbxIoType2)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cbxIoType1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.chkShowOnlyTerminals)
        Me.Controls.Add(Me.chkShowResistor3)
        Me.Controls.Add(Me.chkShowResistor2)
        Me.Controls.Add(Me.chkShowResistor1)
        Me.Controls.Add(Me.nudMountingLocation)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.chkIsLoopPowered)
        Me.Controls.Add(Me.chkShowPower1)
        Me.Controls.Add(Me.nudNumberOfTerminals)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.nudNumberIoPoints)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.nudConfiguration)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmSensorV4Tester"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sensor V4 Tester"
        CType(Me.nudConfiguration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudNumberIoPoints, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudNumberOfTerminals, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMountingLocation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.nudIoContacts1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudIoContacts2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudIoContacts3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
