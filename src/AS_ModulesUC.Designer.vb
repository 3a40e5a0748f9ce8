<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AS_ModulesUC
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.FRM_XTS = New System.Windows.Forms.GroupBox()
        Me.PNL_XTSMode = New System.Windows.Forms.Panel()
        Me.OPT_XTSSteady = New System.Windows.Forms.RadioButton()
        Me.OPT_XTSTransient = New System.Windows.Forms.RadioButton()
        Me.LBL_XTS = New System.Windows.Forms.Label()
        Me.CHK_XTS = New System.Windows.Forms.CheckBox()
        Me.FRM_SSL = New System.Windows.Forms.GroupBox()
        Me.PNL_SSLMode = New System.Windows.Forms.Panel()
        Me.OPT_SSLDisable = New System.Windows.Forms.RadioButton()
        Me.OPT_SSLSettling = New System.Windows.Forms.RadioButton()
        Me.LBL_SSL = New System.Windows.Forms.Label()
        Me.CHK_SSL = New System.Windows.Forms.CheckBox()
        Me.FRM_GSC = New System.Windows.Forms.GroupBox()
        Me.PNL_GSCMode = New System.Windows.Forms.Panel()
        Me.OPT_GSCIgnore = New System.Windows.Forms.RadioButton()
        Me.OPT_GSCUse = New System.Windows.Forms.RadioButton()
        Me.LBL_GSC = New System.Windows.Forms.Label()
        Me.CHK_GSC = New System.Windows.Forms.CheckBox()
        Me.FRM_ANS = New System.Windows.Forms.GroupBox()
        Me.PNL_ANSMode = New System.Windows.Forms.Panel()
        Me.OPT_ANSNotUsed = New System.Windows.Forms.RadioButton()
        Me.OPT_ANSNetwork = New System.Windows.Forms.RadioButton()
        Me.LBL_ANS = New System.Windows.Forms.Label()
        Me.CHK_ANS = New System.Windows.Forms.CheckBox()
        Me.FRM_PFA = New System.Windows.Forms.GroupBox()
        Me.PNL_PFAMode = New System.Windows.Forms.Panel()
        Me.OPT_PFAIgnore = New System.Windows.Forms.RadioButton()
        Me.OPT_PFAUse = New System.Windows.Forms.RadioButton()
        Me.LBL_PFA = New System.Windows.Forms.Label()
        Me.CHK_PFA = New System.Windows.Forms.CheckBox()
        Me.FRM_Cost = New System.Windows.Forms.GroupBox()
        Me.PNL_CostMode = New System.Windows.Forms.Panel()
        Me.OPT_CostCalculate = New System.Windows.Forms.RadioButton()
        Me.OPT_CostNoCalculate = New System.Windows.Forms.RadioButton()
        Me.OPT_CostPumpEnergy = New System.Windows.Forms.RadioButton()
        Me.LBL_Cost = New System.Windows.Forms.Label()
        Me.LBL_Dummy = New System.Windows.Forms.Label()
        Me.FRM_XTS.SuspendLayout()
        Me.PNL_XTSMode.SuspendLayout()
        Me.FRM_SSL.SuspendLayout()
        Me.PNL_SSLMode.SuspendLayout()
        Me.FRM_GSC.SuspendLayout()
        Me.PNL_GSCMode.SuspendLayout()
        Me.FRM_ANS.SuspendLayout()
        Me.PNL_ANSMode.SuspendLayout()
        Me.FRM_PFA.SuspendLayout()
        Me.PNL_PFAMode.SuspendLayout()
        Me.FRM_Cost.SuspendLayout()
        Me.PNL_CostMode.SuspendLayout()
        Me.SuspendLayout()
        '
        'FRM_XTS
        '
        Me.FRM_XTS.Controls.Add(Me.PNL_XTSMode)
        Me.FRM_XTS.Controls.Add(Me.LBL_XTS)
        Me.FRM_XTS.Controls.Add(Me.CHK_XTS)
        Me.FRM_XTS.Location = New System.Drawing.Point(16, 172)
        Me.FRM_XTS.Name = "FRM_XTS"
        Me.FRM_XTS.Size = New System.Drawing.Size(193, 149)
        Me.FRM_XTS.TabIndex = 0
        Me.FRM_XTS.TabStop = False
        Me.FRM_XTS.Text = "XTS (Extended Time Simulation)"
        '
        'PNL_XTSMode
        '
        Me.PNL_XTSMode.Controls.Add(Me.OPT_XTSSteady)
        Me.PNL_XTSMode.Controls.Add(Me.OPT_XTSTransient)
        Me.PNL_XTSMode.Enabled = False
        Me.PNL_XTSMode.Location = New System.Drawing.Point(9, 61)
        Me.PNL_XTSMode.Name = "PNL_XTSMode"
        Me.PNL_XTSMode.Size = New System.Drawing.Size(161, 25)
        Me.PNL_XTSMode.TabIndex = 8
        '
        'OPT_XTSSteady
        '
        Me.OPT_XTSSteady.AutoSize = True
        Me.OPT_XTSSteady.Location = New System.Drawing.Point(3, 3)
        Me.OPT_XTSSteady.Name = "OPT_XTSSteady"
        Me.OPT_XTSSteady.Size = New System.Drawing.Size(82, 17)
        Me.OPT_XTSSteady.TabIndex = 1
        Me.OPT_XTSSteady.TabStop = True
        Me.OPT_XTSSteady.Text = "Steady Only"
        Me.OPT_XTSSteady.UseVisualStyleBackColor = True
        '
        'OPT_XTSTransient
        '
        Me.OPT_XTSTransient.AutoSize = True
        Me.OPT_XTSTransient.Location = New System.Drawing.Point(89, 3)
        Me.OPT_XTSTransient.Name = "OPT_XTSTransient"
        Me.OPT_XTSTransient.Size = New System.Drawing.Size(69, 17)
        Me.OPT_XTSTransient.TabIndex = 2
        Me.OPT_XTSTransient.TabStop = True
        Me.OPT_XTSTransient.Text = "Transient"
        Me.OPT_XTSTransient.UseVisualStyleBackColor = True
        '
        'LBL_XTS
        '
        Me.LBL_XTS.AutoSize = True
        Me.LBL_XTS.ForeColor = System.Drawing.Color.Blue
        Me.LBL_XTS.Location = New System.Drawing.Point(7, 97)
        Me.LBL_XTS.Name = "LBL_XTS"
        Me.LBL_XTS.Size = New System.Drawing.Size(174, 39)
        Me.LBL_XTS.TabIndex = 3
        Me.LBL_XTS.Text = "Models dynamic system behavior " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "and how critical system parameters " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "vary over tim" &
    "e."
        '
        'CHK_XTS
        '
        Me.CHK_XTS.AutoSize = True
        Me.CHK_XTS.Location = New System.Drawing.Point(12, 25)
        Me.CHK_XTS.Name = "CHK_XTS"
        Me.CHK_XTS.Size = New System.Drawing.Size(89, 17)
        Me.CHK_XTS.TabIndex = 0
        Me.CHK_XTS.Text = "Activate XTS"
        Me.CHK_XTS.UseVisualStyleBackColor = True
        '
        'FRM_SSL
        '
        Me.FRM_SSL.Controls.Add(Me.PNL_SSLMode)
        Me.FRM_SSL.Controls.Add(Me.LBL_SSL)
        Me.FRM_SSL.Controls.Add(Me.CHK_SSL)
        Me.FRM_SSL.Location = New System.Drawing.Point(226, 14)
        Me.FRM_SSL.Name = "FRM_SSL"
        Me.FRM_SSL.Size = New System.Drawing.Size(193, 149)
        Me.FRM_SSL.TabIndex = 4
        Me.FRM_SSL.TabStop = False
        Me.FRM_SSL.Text = "SSL (Settling Slurry)"
        '
        'PNL_SSLMode
        '
        Me.PNL_SSLMode.Controls.Add(Me.OPT_SSLDisable)
        Me.PNL_SSLMode.Controls.Add(Me.OPT_SSLSettling)
        Me.PNL_SSLMode.Enabled = False
        Me.PNL_SSLMode.Location = New System.Drawing.Point(9, 61)
        Me.PNL_SSLMode.Name = "PNL_SSLMode"
        Me.PNL_SSLMode.Size = New System.Drawing.Size(129, 25)
        Me.PNL_SSLMode.TabIndex = 7
        '
        'OPT_SSLDisable
        '
        Me.OPT_SSLDisable.AutoSize = True
        Me.OPT_SSLDisable.Location = New System.Drawing.Point(3, 3)
        Me.OPT_SSLDisable.Name = "OPT_SSLDisable"
        Me.OPT_SSLDisable.Size = New System.Drawing.Size(60, 17)
        Me.OPT_SSLDisable.TabIndex = 1
        Me.OPT_SSLDisable.TabStop = True
        Me.OPT_SSLDisable.Text = "Disable"
        Me.OPT_SSLDisable.UseVisualStyleBackColor = True
        '
        'OPT_SSLSettling
        '
        Me.OPT_SSLSettling.AutoSize = True
        Me.OPT_SSLSettling.Location = New System.Drawing.Point(64, 3)
        Me.OPT_SSLSettling.Name = "OPT_SSLSettling"
        Me.OPT_SSLSettling.Size = New System.Drawing.Size(60, 17)
        Me.OPT_SSLSettling.TabIndex = 2
        Me.OPT_SSLSettling.TabStop = True
        Me.OPT_SSLSettling.Text = "Settling"
        Me.OPT_SSLSettling.UseVisualStyleBackColor = True
        '
        'LBL_SSL
        '
        Me.LBL_SSL.AutoSize = True
        Me.LBL_SSL.ForeColor = System.Drawing.Color.Blue
        Me.LBL_SSL.Location = New System.Drawing.Point(7, 97)
        Me.LBL_SSL.Name = "LBL_SSL"
        Me.LBL_SSL.Size = New System.Drawing.Size(179, 39)
        Me.LBL_SSL.TabIndex = 3
        Me.LBL_SSL.Text = "Models the effects of pumping fluids " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "containing settling solids using the " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Wil" &
    "son/GIW method."
        '
        'CHK_SSL
        '
        Me.CHK_SSL.AutoSize = True
        Me.CHK_SSL.Location = New System.Drawing.Point(12, 25)
        Me.CHK_SSL.Name = "CHK_SSL"
        Me.CHK_SSL.Size = New System.Drawing.Size(88, 17)
        Me.CHK_SSL.TabIndex = 0
        Me.CHK_SSL.Text = "Activate SSL"
        Me.CHK_SSL.UseVisualStyleBackColor = True
        '
        'FRM_GSC
        '
        Me.FRM_GSC.Controls.Add(Me.PNL_GSCMode)
        Me.FRM_GSC.Controls.Add(Me.LBL_GSC)
        Me.FRM_GSC.Controls.Add(Me.CHK_GSC)
        Me.FRM_GSC.Location = New System.Drawing.Point(16, 14)
        Me.FRM_GSC.Name = "FRM_GSC"
        Me.FRM_GSC.Size = New System.Drawing.Size(193, 149)
        Me.FRM_GSC.TabIndex = 4
        Me.FRM_GSC.TabStop = False
        Me.FRM_GSC.Text = "GSC (Goal Seek && Control)"
        '
        'PNL_GSCMode
        '
        Me.PNL_GSCMode.Controls.Add(Me.OPT_GSCIgnore)
        Me.PNL_GSCMode.Controls.Add(Me.OPT_GSCUse)
        Me.PNL_GSCMode.Enabled = False
        Me.PNL_GSCMode.Location = New System.Drawing.Point(9, 61)
        Me.PNL_GSCMode.Name = "PNL_GSCMode"
        Me.PNL_GSCMode.Size = New System.Drawing.Size(109, 25)
        Me.PNL_GSCMode.TabIndex = 6
        '
        'OPT_GSCIgnore
        '
        Me.OPT_GSCIgnore.AutoSize = True
        Me.OPT_GSCIgnore.Location = New System.Drawing.Point(3, 3)
        Me.OPT_GSCIgnore.Name = "OPT_GSCIgnore"
        Me.OPT_GSCIgnore.Size = New System.Drawing.Size(55, 17)
        Me.OPT_GSCIgnore.TabIndex = 1
        Me.OPT_GSCIgnore.TabStop = True
        Me.OPT_GSCIgnore.Text = "Ignore"
        Me.OPT_GSCIgnore.UseVisualStyleBackColor = True
        '
        'OPT_GSCUse
        '
        Me.OPT_GSCUse.AutoSize = True
        Me.OPT_GSCUse.Location = New System.Drawing.Point(64, 3)
        Me.OPT_GSCUse.Name = "OPT_GSCUse"
        Me.OPT_GSCUse.Size = New System.Drawing.Size(44, 17)
        Me.OPT_GSCUse.TabIndex = 2
        Me.OPT_GSCUse.TabStop = True
        Me.OPT_GSCUse.Text = "Use"
        Me.OPT_GSCUse.UseVisualStyleBackColor = True
        '
        'LBL_GSC
        '
        Me.LBL_GSC.AutoSize = True
        Me.LBL_GSC.ForeColor = System.Drawing.Color.Blue
        Me.LBL_GSC.Location = New System.Drawing.Point(7, 97)
        Me.LBL_GSC.Name = "LBL_GSC"
        Me.LBL_GSC.Size = New System.Drawing.Size(178, 39)
        Me.LBL_GSC.TabIndex = 3
        Me.LBL_GSC.Text = "Identifies input parameters that yield " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "desired output values and simulates " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "c" &
    "ontrol functions."
        '
        'CHK_GSC
        '
        Me.CHK_GSC.AutoSize = True
        Me.CHK_GSC.Location = New System.Drawing.Point(12, 25)
        Me.CHK_GSC.Name = "CHK_GSC"
        Me.CHK_GSC.Size = New System.Drawing.Size(90, 17)
        Me.CHK_GSC.TabIndex = 0
        Me.CHK_GSC.Text = "Activate GSC"
        Me.CHK_GSC.UseVisualStyleBackColor = True
        '
        'FRM_ANS
        '
        Me.FRM_ANS.Controls.Add(Me.PNL_ANSMode)
        Me.FRM_ANS.Controls.Add(Me.LBL_ANS)
        Me.FRM_ANS.Controls.Add(Me.CHK_ANS)
        Me.FRM_ANS.Location = New System.Drawing.Point(226, 172)
        Me.FRM_ANS.Name = "FRM_ANS"
        Me.FRM_ANS.Size = New System.Drawing.Size(193, 149)
        Me.FRM_ANS.TabIndex = 4
        Me.FRM_ANS.TabStop = False
        Me.FRM_ANS.Text = "ANS (Automated Network Sizing)"
        '
        'PNL_ANSMode
        '
        Me.PNL_ANSMode.Controls.Add(Me.OPT_ANSNotUsed)
        Me.PNL_ANSMode.Controls.Add(Me.OPT_ANSNetwork)
        Me.PNL_ANSMode.Enabled = False
        Me.PNL_ANSMode.Location = New System.Drawing.Point(9, 61)
        Me.PNL_ANSMode.Name = "PNL_ANSMode"
        Me.PNL_ANSMode.Size = New System.Drawing.Size(161, 25)
        Me.PNL_ANSMode.TabIndex = 9
        '
        'OPT_ANSNotUsed
        '
        Me.OPT_ANSNotUsed.AutoSize = True
        Me.OPT_ANSNotUsed.Location = New System.Drawing.Point(3, 3)
        Me.OPT_ANSNotUsed.Name = "OPT_ANSNotUsed"
        Me.OPT_ANSNotUsed.Size = New System.Drawing.Size(70, 17)
        Me.OPT_ANSNotUsed.TabIndex = 1
        Me.OPT_ANSNotUsed.TabStop = True
        Me.OPT_ANSNotUsed.Text = "Not Used"
        Me.OPT_ANSNotUsed.UseVisualStyleBackColor = True
        '
        'OPT_ANSNetwork
        '
        Me.OPT_ANSNetwork.AutoSize = True
        Me.OPT_ANSNetwork.Location = New System.Drawing.Point(80, 3)
        Me.OPT_ANSNetwork.Name = "OPT_ANSNetwork"
        Me.OPT_ANSNetwork.Size = New System.Drawing.Size(65, 17)
        Me.OPT_ANSNetwork.TabIndex = 2
        Me.OPT_ANSNetwork.TabStop = True
        Me.OPT_ANSNetwork.Text = "Network"
        Me.OPT_ANSNetwork.UseVisualStyleBackColor = True
        '
        'LBL_ANS
        '
        Me.LBL_ANS.AutoSize = True
        Me.LBL_ANS.ForeColor = System.Drawing.Color.Blue
        Me.LBL_ANS.Location = New System.Drawing.Point(7, 97)
        Me.LBL_ANS.Name = "LBL_ANS"
        Me.LBL_ANS.Size = New System.Drawing.Size(181, 39)
        Me.LBL_ANS.TabIndex = 3
        Me.LBL_ANS.Text = "Evaluates the complex interaction of " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "system variables to reveal " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "comb" &
    "inations of cost savings."
        '
        'CHK_ANS
        '
        Me.CHK_ANS.AutoSize = True
        Me.CHK_ANS.Location = New System.Drawing.Point(12, 25)
        Me.CHK_ANS.Name = "CHK_ANS"
        Me.CHK_ANS.Size = New System.Drawing.Size(90, 17)
        Me.CHK_ANS.TabIndex = 0
        Me.CHK_ANS.Text = "Activate ANS"
        Me.CHK_ANS.UseVisualStyleBackColor = True
        '
        'FRM_PFA
        '
        Me.FRM_PFA.Controls.Add(Me.PNL_PFAMode)
        Me.FRM_PFA.Controls.Add(Me.LBL_PFA)
        Me.FRM_PFA.Controls.Add(Me.CHK_PFA)
        Me.FRM_PFA.Location = New System.Drawing.Point(16, 327)
        Me.FRM_PFA.Name = "FRM_PFA"
        Me.FRM_PFA.Size = New System.Drawing.Size(193, 164)
        Me.FRM_PFA.TabIndex = 5
        Me.FRM_PFA.TabStop = False
        Me.FRM_PFA.Text = "PFA (Pulsation Frequency Analysis)"
        '
        'PNL_PFAMode
        '
        Me.PNL_PFAMode.Controls.Add(Me.OPT_PFAIgnore)
        Me.PNL_PFAMode.Controls.Add(Me.OPT_PFAUse)
        Me.PNL_PFAMode.Enabled = False
        Me.PNL_PFAMode.Location = New System.Drawing.Point(9, 61)
        Me.PNL_PFAMode.Name = "PNL_PFAMode"
        Me.PNL_PFAMode.Size = New System.Drawing.Size(109, 25)
        Me.PNL_PFAMode.TabIndex = 7
        '
        'OPT_PFAIgnore
        '
        Me.OPT_PFAIgnore.AutoSize = True
        Me.OPT_PFAIgnore.Location = New System.Drawing.Point(3, 3)
        Me.OPT_PFAIgnore.Name = "OPT_PFAIgnore"
        Me.OPT_PFAIgnore.Size = New System.Drawing.Size(55, 17)
        Me.OPT_PFAIgnore.TabIndex = 1
        Me.OPT_PFAIgnore.TabStop = True
        Me.OPT_PFAIgnore.Text = "Ignore"
        Me.OPT_PFAIgnore.UseVisualStyleBackColor = True
        '
        'OPT_PFAUse
        '
        Me.OPT_PFAUse.AutoSize = True
        Me.OPT_PFAUse.Location = New System.Drawing.Point(64, 3)
        Me.OPT_PFAUse.Name = "OPT_PFAUse"
        Me.OPT_PFAUse.Size = New System.Drawing.Size(44, 17)
        Me.OPT_PFAUse.TabIndex = 2
        Me.OPT_PFAUse.TabStop = True
        Me.OPT_PFAUse.Text = "Use"
        Me.OPT_PFAUse.UseVisualStyleBackColor = True
        '
        'LBL_PFA
        '
        Me.LBL_PFA.AutoSize = True
        Me.LBL_PFA.ForeColor = System.Drawing.Color.Blue
        Me.LBL_PFA.Location = New System.Drawing.Point(7, 97)
        Me.LBL_PFA.Name = "LBL_PFA"
        Me.LBL_PFA.Size = New System.Drawing.Size(168, 52)
        Me.LBL_PFA.TabIndex = 3
        Me.LBL_PFA.Text = "Helps identify and avoid resonant " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "frequencies in systems, especially " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "in" &
    " those caused by positive " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "displacement pumps."
        '
        'CHK_PFA
        '
        Me.CHK_PFA.AutoSize = True
        Me.CHK_PFA.Location = New System.Drawing.Point(12, 25)
        Me.CHK_PFA.Name = "CHK_PFA"
        Me.CHK_PFA.Size = New System.Drawing.Size(88, 17)
        Me.CHK_PFA.TabIndex = 0
        Me.CHK_PFA.Text = "Activate PFA"
        Me.CHK_PFA.UseVisualStyleBackColor = True
        '
        'FRM_Cost
        '
        Me.FRM_Cost.Controls.Add(Me.PNL_CostMode)
        Me.FRM_Cost.Controls.Add(Me.LBL_Cost)
        Me.FRM_Cost.Location = New System.Drawing.Point(436, 14)
        Me.FRM_Cost.Name = "FRM_Cost"
        Me.FRM_Cost.Size = New System.Drawing.Size(193, 149)
        Me.FRM_Cost.TabIndex = 8
        Me.FRM_Cost.TabStop = False
        Me.FRM_Cost.Text = "Cost Calculation"
        Me.FRM_Cost.Visible = False
        '
        'PNL_CostMode
        '
        Me.PNL_CostMode.Controls.Add(Me.OPT_CostCalculate)
        Me.PNL_CostMode.Controls.Add(Me.OPT_CostNoCalculate)
        Me.PNL_CostMode.Controls.Add(Me.OPT_CostPumpEnergy)
        Me.PNL_CostMode.Location = New System.Drawing.Point(9, 38)
        Me.PNL_CostMode.Name = "PNL_CostMode"
        Me.PNL_CostMode.Size = New System.Drawing.Size(129, 65)
        Me.PNL_CostMode.TabIndex = 7
        '
        'OPT_CostCalculate
        '
        Me.OPT_CostCalculate.AutoSize = True
        Me.OPT_CostCalculate.Location = New System.Drawing.Point(3, 46)
        Me.OPT_CostCalculate.Name = "OPT_CostCalculate"
        Me.OPT_CostCalculate.Size = New System.Drawing.Size(69, 17)
        Me.OPT_CostCalculate.TabIndex = 3
        Me.OPT_CostCalculate.TabStop = True
        Me.OPT_CostCalculate.Text = "Calculate"
        Me.OPT_CostCalculate.UseVisualStyleBackColor = True
        '
        'OPT_CostNoCalculate
        '
        Me.OPT_CostNoCalculate.AutoSize = True
        Me.OPT_CostNoCalculate.Location = New System.Drawing.Point(3, 3)
        Me.OPT_CostNoCalculate.Name = "OPT_CostNoCalculate"
        Me.OPT_CostNoCalculate.Size = New System.Drawing.Size(106, 17)
        Me.OPT_CostNoCalculate.TabIndex = 1
        Me.OPT_CostNoCalculate.TabStop = True
        Me.OPT_CostNoCalculate.Text = "Do Not Calculate"
        Me.OPT_CostNoCalculate.UseVisualStyleBackColor = True
        '
        'OPT_CostPumpEnergy
        '
        Me.OPT_CostPumpEnergy.AutoSize = True
        Me.OPT_CostPumpEnergy.Location = New System.Drawing.Point(3, 24)
        Me.OPT_CostPumpEnergy.Name = "OPT_CostPumpEnergy"
        Me.OPT_CostPumpEnergy.Size = New System.Drawing.Size(112, 17)
        Me.OPT_CostPumpEnergy.TabIndex = 2
        Me.OPT_CostPumpEnergy.TabStop = True
        Me.OPT_CostPumpEnergy.Text = "Pump Energy Only"
        Me.OPT_CostPumpEnergy.UseVisualStyleBackColor = True
        '
        'LBL_Cost
        '
        Me.LBL_Cost.AutoSize = True
        Me.LBL_Cost.ForeColor = System.Drawing.Color.Blue
        Me.LBL_Cost.Location = New System.Drawing.Point(7, 105)
        Me.LBL_Cost.Name = "LBL_Cost"
        Me.LBL_Cost.Size = New System.Drawing.Size(163, 39)
        Me.LBL_Cost.TabIndex = 3
        Me.LBL_Cost.Text = "Calculates the costs associated" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "with system materials, installation," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "energy," &
    " and/or maintenance."
        '
        'LBL_Dummy
        '
        Me.LBL_Dummy.AutoSize = True
        Me.LBL_Dummy.Location = New System.Drawing.Point(435, 167)
        Me.LBL_Dummy.Name = "LBL_Dummy"
        Me.LBL_Dummy.Size = New System.Drawing.Size(60, 13)
        Me.LBL_Dummy.TabIndex = 9
        Me.LBL_Dummy.Text = "ImADummy"
        Me.LBL_Dummy.Visible = False
        '
        'AS_ModulesUC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LBL_Dummy)
        Me.Controls.Add(Me.FRM_Cost)
        Me.Controls.Add(Me.FRM_PFA)
        Me.Controls.Add(Me.FRM_ANS)
        Me.Controls.Add(Me.FRM_GSC)
        Me.Controls.Add(Me.FRM_SSL)
        Me.Controls.Add(Me.FRM_XTS)
        Me.MinimumSize = New System.Drawing.Size(650, 328)
        Me.Name = "AS_ModulesUC"
        Me.Size = New System.Drawing.Size(650, 497)
        Me.FRM_XTS.ResumeLayout(false)
        Me.FRM_XTS.PerformLayout
        Me.PNL_XTSMode.ResumeLayout(false)
        Me.PNL_XTSMode.PerformLayout
        Me.FRM_SSL.ResumeLayout(false)
        Me.FRM_SSL.PerformLayout
        Me.PNL_SSLMode.ResumeLayout(false)
        Me.PNL_SSLMode.PerformLayout
        Me.FRM_GSC.ResumeLayout(false)
        Me.FRM_GSC.PerformLayout
        Me.PNL_GSCMode.ResumeLayout(false)
        Me.PNL_GSCMode.PerformLayout
        Me.FRM_ANS.ResumeLayout(false)
        Me.FRM_ANS.PerformLayout
        Me.PNL_ANSMode.ResumeLayout(false)
        Me.PNL_ANSMode.PerformLayout
        Me.FRM_PFA.ResumeLayout(false)
        Me.FRM_PFA.PerformLayout
        Me.PNL_PFAMode.ResumeLayout(false)
        Me.PNL_PFAMode.PerformLayout
        Me.FRM_Cost.ResumeLayout(false)
        Me.FRM_Cost.PerformLayout
        Me.PNL_CostMode.ResumeLayout(false)
        Me.PNL_CostMode.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub

    Friend WithEvents FRM_XTS As GroupBox
    Friend WithEvents LBL_XTS As Label
    Friend WithEvents CHK_XTS As CheckBox
    Friend WithEvents FRM_SSL As GroupBox
    Friend WithEvents LBL_SSL As Label
    Friend WithEvents CHK_SSL As CheckBox
    Friend WithEvents FRM_GSC As GroupBox
    Friend WithEvents LBL_GSC As Label
    Friend WithEvents OPT_GSCUse As RadioButton
    Friend WithEvents OPT_GSCIgnore As RadioButton
    Friend WithEvents CHK_GSC As CheckBox
    Friend WithEvents FRM_ANS As GroupBox
    Friend WithEvents LBL_ANS As Label
    Friend WithEvents CHK_ANS As CheckBox
    Friend WithEvents FRM_PFA As GroupBox
    Friend WithEvents LBL_PFA As Label
    Friend WithEvents CHK_PFA As CheckBox
    Friend WithEvents PNL_XTSMode As Panel
    Friend WithEvents OPT_XTSSteady As RadioButton
    Friend WithEvents OPT_XTSTransient As RadioButton
    Friend WithEvents PNL_SSLMode As Panel
    Friend WithEvents OPT_SSLDisable As RadioButton
    Friend WithEvents OPT_SSLSettling As RadioButton
    Friend WithEvents PNL_GSCMode As Panel
    Friend WithEvents PNL_ANSMode As Panel
    Friend WithEvents OPT_ANSNotUsed As RadioButton
    Friend WithEvents OPT_ANSNetwork As RadioButton
    Friend WithEvents PNL_PFAMode As Panel
    Friend WithEvents OPT_PFAIgnore As RadioButton
    Friend WithEvents OPT_PFAUse As RadioButton
    Friend WithEvents FRM_Cost As GroupBox
    Friend WithEvents PNL_CostMode As Panel
    Friend WithEvents OPT_CostCalculate As RadioButton
    Friend WithEvents OPT_CostNoCalculate As RadioButton
    Friend WithEvents OPT_CostPumpEnergy As RadioButton
    Friend WithEvents LBL_Cost As Label
    Friend WithEvents LBL_Dummy As Label
End Class
