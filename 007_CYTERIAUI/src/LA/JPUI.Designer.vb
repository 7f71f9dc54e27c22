Namespace LA
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JPUI
    Inherits CYTERIA.UI.UIGenPart

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.JPBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.key = New System.Windows.Forms.Panel
        Me.lbJrnalType = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.JrnalTypeTextBox = New System.Windows.Forms.TextBox
        Me.lbLineNo = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.LineNoTextBox = New System.Windows.Forms.TextBox
        Me.lbLookup = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.LookupTextBox = New System.Windows.Forms.TextBox
        Me.lbLinePrompt = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.LinePromptTextBox = New System.Windows.Forms.TextBox
        Me.lbBaseLineNo = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.BaseLineNoTextBox = New System.Windows.Forms.TextBox
        Me.lbPeriod = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.PeriodTextBox = New System.Windows.Forms.TextBox
        Me.lbTransDate = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.TransDateTextBox = New System.Windows.Forms.TextBox
        Me.lbDescriptn = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.DescriptnTextBox = New System.Windows.Forms.TextBox
        Me.lbAccntCode = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AccntCodeTextBox = New System.Windows.Forms.TextBox
        Me.lbAssetCode = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AssetCodeTextBox = New System.Windows.Forms.TextBox
        Me.lbSubCode = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.SubCodeTextBox = New System.Windows.Forms.TextBox
        Me.lbConvCode = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.ConvCodeTextBox = New System.Windows.Forms.TextBox
        Me.lbOtherAmt = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.OtherAmtTextBox = New System.Windows.Forms.TextBox
        Me.lbAmount = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AmountTextBox = New System.Windows.Forms.TextBox
        Me.lbForce = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.ForceCheckBox = New System.Windows.Forms.CheckBox
        Me.lbOnlineAlloc = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.OnlineAllocTextBox = New System.Windows.Forms.TextBox
        Me.lbDueDate = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.DueDateTextBox = New System.Windows.Forms.TextBox
        Me.lbAccntType1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AccntType1TextBox = New System.Windows.Forms.TextBox
        Me.lbAccntType2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AccntType2TextBox = New System.Windows.Forms.TextBox
        Me.lbVID = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.VIDTextBox = New System.Windows.Forms.TextBox
        Me.lbConvRate = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.ConvRateTextBox = New System.Windows.Forms.TextBox
        Me.lbDC = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.DCTextBox = New System.Windows.Forms.TextBox
        Me.lbAnalT0 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalT0TextBox = New System.Windows.Forms.TextBox
        Me.lbAnalT1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalT1TextBox = New System.Windows.Forms.TextBox
        Me.lbAnalT2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalT2TextBox = New System.Windows.Forms.TextBox
        Me.lbAnalT3 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalT3TextBox = New System.Windows.Forms.TextBox
        Me.lbAnalT4 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalT4TextBox = New System.Windows.Forms.TextBox
        Me.lbAnalT5 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalT5TextBox = New System.Windows.Forms.TextBox
        Me.lbAnalT6 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalT6TextBox = New System.Windows.Forms.TextBox
        Me.lbAnalT7 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalT7TextBox = New System.Windows.Forms.TextBox
        Me.lbAnalT8 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalT8TextBox = New System.Windows.Forms.TextBox
        Me.lbAnalT9 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalT9TextBox = New System.Windows.Forms.TextBox
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.WP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WP.SuspendLayout()
        CType(Me.JPBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.key.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WP
        '
        Me.WP.Controls.Add(Me.key)
        Me.WP.Controls.Add(Me.lbJrnalType)
        Me.WP.Controls.Add(Me.lbLineNo)
        Me.WP.Controls.Add(Me.lbLookup)
        Me.WP.Controls.Add(Me.LookupTextBox)
        Me.WP.Controls.Add(Me.lbLinePrompt)
        Me.WP.Controls.Add(Me.LinePromptTextBox)
        Me.WP.Controls.Add(Me.lbBaseLineNo)
        Me.WP.Controls.Add(Me.BaseLineNoTextBox)
        Me.WP.Controls.Add(Me.lbPeriod)
        Me.WP.Controls.Add(Me.PeriodTextBox)
        Me.WP.Controls.Add(Me.lbTransDate)
        Me.WP.Controls.Add(Me.TransDateTextBox)
        Me.WP.Controls.Add(Me.lbDescriptn)
        Me.WP.Controls.Add(Me.DescriptnTextBox)
        Me.WP.Controls.Add(Me.lbAccntCode)
        Me.WP.Controls.Add(Me.AccntCodeTextBox)
        Me.WP.Controls.Add(Me.lbAssetCode)
        Me.WP.Controls.Add(Me.AssetCodeTextBox)
        Me.WP.Controls.Add(Me.lbSubCode)
        Me.WP.Controls.Add(Me.SubCodeTextBox)
        Me.WP.Controls.Add(Me.lbConvCode)
        Me.WP.Controls.Add(Me.ConvCodeTextBox)
        Me.WP.Controls.Add(Me.lbOtherAmt)
        Me.WP.Controls.Add(Me.OtherAmtTextBox)
        Me.WP.Controls.Add(Me.lbAmount)
        Me.WP.Controls.Add(Me.AmountTextBox)
        Me.WP.Controls.Add(Me.lbForce)
        Me.WP.Controls.Add(Me.ForceCheckBox)
        Me.WP.Controls.Add(Me.lbOnlineAlloc)
        Me.WP.Controls.Add(Me.OnlineAllocTextBox)
        Me.WP.Controls.Add(Me.lbDueDate)
        Me.WP.Controls.Add(Me.DueDateTextBox)
        Me.WP.Controls.Add(Me.lbAccntType1)
        Me.WP.Controls.Add(Me.AccntType1TextBox)
        Me.WP.Controls.Add(Me.lbAccntType2)
        Me.WP.Controls.Add(Me.AccntType2TextBox)
        Me.WP.Controls.Add(Me.lbVID)
        Me.WP.Controls.Add(Me.VIDTextBox)
        Me.WP.Controls.Add(Me.lbConvRate)
        Me.WP.Controls.Add(Me.ConvRateTextBox)
        Me.WP.Controls.Add(Me.lbDC)
        Me.WP.Controls.Add(Me.DCTextBox)
        Me.WP.Controls.Add(Me.lbAnalT0)
        Me.WP.Controls.Add(Me.AnalT0TextBox)
        Me.WP.Controls.Add(Me.lbAnalT1)
        Me.WP.Controls.Add(Me.AnalT1TextBox)
        Me.WP.Controls.Add(Me.lbAnalT2)
        Me.WP.Controls.Add(Me.AnalT2TextBox)
        Me.WP.Controls.Add(Me.lbAnalT3)
        Me.WP.Controls.Add(Me.AnalT3TextBox)
        Me.WP.Controls.Add(Me.lbAnalT4)
        Me.WP.Controls.Add(Me.AnalT4TextBox)
        Me.WP.Controls.Add(Me.lbAnalT5)
        Me.WP.Controls.Add(Me.AnalT5TextBox)
        Me.WP.Controls.Add(Me.lbAnalT6)
        Me.WP.Controls.Add(Me.AnalT6TextBox)
        Me.WP.Controls.Add(Me.lbAnalT7)
        Me.WP.Controls.Add(Me.AnalT7TextBox)
        Me.WP.Controls.Add(Me.lbAnalT8)
        Me.WP.Controls.Add(Me.AnalT8TextBox)
        Me.WP.Controls.Add(Me.lbAnalT9)
        Me.WP.Controls.Add(Me.AnalT9TextBox)
        '
        'JPBindingSource
        '
        Me.JPBindingSource.DataSource = GetType(CYTERIA.BO.LA.JP)
        '
        'key
        '
        Me.key.Controls.Add(Me.JrnalTypeTextBox)
        Me.key.Controls.Add(Me.LineNoTextBox)
        Me.key.Location = New System.Drawing.Point(150, 8)
        Me.key.Name = "key"
        Me.key.Size = New System.Drawing.Size(170, 48)
        Me.lbJrnalType.Location = New System.Drawing.Point(12, 8)
        Me.lbJrnalType.Name = "lbJrnalType"
        Me.lbJrnalType.Values.Text = "JrnalType"
        Me.JrnalTypeTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.JrnalTypeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JPBindingSource, "JrnalType", True))
        Me.JrnalTypeTextBox.Location = New System.Drawing.Point(0, 0)
        Me.JrnalTypeTextBox.Name = "JrnalTypeTextBox"
        Me.JrnalTypeTextBox.Size = New System.Drawing.Size(160, 20)
        Me.JrnalTypeTextBox.TabIndex = 1
        Me.lbLineNo.Location = New System.Drawing.Point(12, 32)
        Me.lbLineNo.Name = "lbLineNo"
        Me.lbLineNo.Values.Text = "LineNo"
        Me.LineNoTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.LineNoTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JPBindingSource, "LineNo", True))
        Me.LineNoTextBox.Location = New System.Drawing.Point(0, 24)
        Me.LineNoTextBox.Name = "LineNoTextBox"
        Me.LineNoTextBox.Size = New System.Drawing.Size(160, 20)
        Me.LineNoTextBox.TabIndex = 2
        Me.lbLookup.Location = New System.Drawing.Point(12, 72)
        Me.lbLookup.Name = "lbLookup"
        Me.lbLookup.Values.Text = "Lookup"
        Me.LookupTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JPBindingSource, "Lookup", True))
        Me.LookupTextBox.Location = New System.Drawing.Point(150, 72)
        Me.LookupTextBox.Name = "LookupTextBox"
        Me.LookupTextBox.Size = New System.Drawing.Size(250, 20)
        Me.LookupTextBox.TabIndex = 3
        Me.lbLinePrompt.Location = New System.Drawing.Point(12, 96)
        Me.lbLinePrompt.Name = "lbLinePrompt"
        Me.lbLinePrompt.Values.Text = "LinePrompt"
        Me.LinePromptTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JPBindingSource, "LinePrompt", True))
        Me.LinePromptTextBox.Location = New System.Drawing.Point(150, 96)
        Me.LinePromptTextBox.Name = "LinePromptTextBox"
        Me.LinePromptTextBox.Size = New System.Drawing.Size(250, 20)
        Me.LinePromptTextBox.TabIndex = 4
        Me.lbBaseLineNo.Location = New System.Drawing.Point(12, 120)
        Me.lbBaseLineNo.Name = "lbBaseLineNo"
        Me.lbBaseLineNo.Values.Text = "BaseLineNo"
        Me.BaseLineNoTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JPBindingSource, "BaseLineNo", True))
        Me.BaseLineNoTextBox.Location = New System.Drawing.Point(150, 120)
        Me.BaseLineNoTextBox.Name = "BaseLineNoTextBox"
        Me.BaseLineNoTextBox.Size = New System.Drawing.Size(250, 20)
        Me.BaseLineNoTextBox.TabIndex = 5
        Me.lbPeriod.Location = New System.Drawing.Point(12, 144)
        Me.lbPeriod.Name = "lbPeriod"
        Me.lbPeriod.Values.Text = "Period"
        Me.PeriodTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JPBindingSource, "Period", True))
        Me.PeriodTextBox.Location = New System.Drawing.Point(150, 144)
        Me.PeriodTextBox.Name = "PeriodTextBox"
        Me.PeriodTextBox.Size = New System.Drawing.Size(250, 20)
        Me.PeriodTextBox.TabIndex = 6
        Me.lbTransDate.Location = New System.Drawing.Point(12, 168)
        Me.lbTransDate.Name = "lbTransDate"
        Me.lbTransDate.Values.Text = "TransDate"
        Me.TransDateTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JPBindingSource, "TransDate", True))
        Me.TransDateTextBox.Location = New System.Drawing.Point(150, 168)
        Me.TransDateTextBox.Name = "TransDateTextBox"
        Me.TransDateTextBox.Size = New System.Drawing.Size(250, 20)
        Me.TransDateTextBox.TabIndex = 7
        Me.lbDescriptn.Location = New System.Drawing.Point(12, 192)
        Me.lbDescriptn.Name = "lbDescriptn"
        Me.lbDescriptn.Values.Text = "Descriptn"
        Me.DescriptnTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JPBindingSource, "Descriptn", True))
        Me.DescriptnTextBox.Location = New System.Drawing.Point(150, 192)
        Me.DescriptnTextBox.Name = "DescriptnTextBox"
        Me.DescriptnTextBox.Size = New System.Drawing.Size(250, 20)
        Me.DescriptnTextBox.TabIndex = 8
        Me.lbAccntCode.Location = New System.Drawing.Point(12, 216)
        Me.lbAccntCode.Name = "lbAccntCode"
        Me.lbAccntCode.Values.Text = "AccntCode"
        Me.AccntCodeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JPBindingSource, "AccntCode", True))
        Me.AccntCodeTextBox.Location = New System.Drawing.Point(150, 216)
        Me.AccntCodeTextBox.Name = "AccntCodeTextBox"
        Me.AccntCodeTextBox.Size = New System.Drawing.Size(250, 20)
        Me.AccntCodeTextBox.TabIndex = 9
        Me.lbAssetCode.Location = New System.Drawing.Point(12, 240)
        Me.lbAssetCode.Name = "lbAssetCode"
        Me.lbAssetCode.Values.Text = "AssetCode"
        Me.AssetCodeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JPBindingSource, "AssetCode", True))
        Me.AssetCodeTextBox.Location = New System.Drawing.Point(150, 240)
        Me.AssetCodeTextBox.Name = "AssetCodeTextBox"
        Me.AssetCodeTextBox.Size = New System.Drawing.Size(250, 20)
        Me.AssetCodeTextBox.TabIndex = 10
        Me.lbSubCode.Location = New System.Drawing.Point(12, 264)
        Me.lbSubCode.Name = "lbSubCode"
        Me.lbSubCode.Values.Text = "SubCode"
        Me.SubCodeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JPBindingSource, "SubCode", True))
        Me.SubCodeTextBox.Location = New System.Drawing.Point(150, 264)
        Me.SubCodeTextBox.Name = "SubCodeTextBox"
        Me.SubCodeTextBox.Size = New System.Drawing.Size(250, 20)
        Me.SubCodeTextBox.TabIndex = 11
        Me.lbConvCode.Location = New System.Drawing.Point(12, 288)
        Me.lbConvCode.Name = "lbConvCode"
        Me.lbConvCode.Values.Text = "ConvCode"
        Me.ConvCodeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JPBindingSource, "ConvCode", True))
        Me.ConvCodeTextBox.Location = New System.Drawing.Point(150, 288)
        Me.ConvCodeTextBox.Name = "ConvCodeTextBox"
        Me.ConvCodeTextBox.Size = New System.Drawing.Size(250, 20)
        Me.ConvCodeTextBox.TabIndex = 12
        Me.lbOtherAmt.Location = New System.Drawing.Point(12, 312)
        Me.lbOtherAmt.Name = "lbOtherAmt"
        Me.lbOtherAmt.Values.Text = "OtherAmt"
        Me.OtherAmtTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JPBindingSource, "OtherAmt", True))
        Me.OtherAmtTextBox.Location = New System.Drawing.Point(150, 312)
        Me.OtherAmtTextBox.Name = "OtherAmtTextBox"
        Me.OtherAmtTextBox.Size = New System.Drawing.Size(250, 20)
        Me.OtherAmtTextBox.TabIndex = 13
        Me.lbAmount.Location = New System.Drawing.Point(12, 336)
        Me.lbAmount.Name = "lbAmount"
        Me.lbAmount.Values.Text = "Amount"
        Me.AmountTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JPBindingSource, "Amount", True))
        Me.AmountTextBox.Location = New System.Drawing.Point(150, 336)
        Me.AmountTextBox.Name = "AmountTextBox"
        Me.AmountTextBox.Size = New System.Drawing.Size(250, 20)
        Me.AmountTextBox.TabIndex = 14
        Me.lbForce.Location = New System.Drawing.Point(12, 360)
        Me.lbForce.Name = "lbForce"
        Me.lbForce.Values.Text = "Force"
        Me.ForceCheckBox.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.JPBindingSource, "Force", True))
        Me.ForceCheckBox.Location = New System.Drawing.Point(150, 360)
        Me.ForceCheckBox.Name = "ForceCheckBox"
        Me.ForceCheckBox.Size = New System.Drawing.Size(20, 20)
        Me.ForceCheckBox.TabIndex = 15
        Me.lbOnlineAlloc.Location = New System.Drawing.Point(12, 384)
        Me.lbOnlineAlloc.Name = "lbOnlineAlloc"
        Me.lbOnlineAlloc.Values.Text = "OnlineAlloc"
        Me.OnlineAllocTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JPBindingSource, "OnlineAlloc", True))
        Me.OnlineAllocTextBox.Location = New System.Drawing.Point(150, 384)
        Me.OnlineAllocTextBox.Name = "OnlineAllocTextBox"
        Me.OnlineAllocTextBox.Size = New System.Drawing.Size(250, 20)
        Me.OnlineAllocTextBox.TabIndex = 16
        Me.lbDueDate.Location = New System.Drawing.Point(12, 408)
        Me.lbDueDate.Name = "lbDueDate"
        Me.lbDueDate.Values.Text = "DueDate"
        Me.DueDateTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JPBindingSource, "DueDate", True))
        Me.DueDateTextBox.Location = New System.Drawing.Point(150, 408)
        Me.DueDateTextBox.Name = "DueDateTextBox"
        Me.DueDateTextBox.Size = New System.Drawing.Size(250, 20)
        Me.DueDateTextBox.TabIndex = 17
        Me.lbAccntType1.Location = New System.Drawing.Point(432, 72)
        Me.lbAccntType1.Name = "lbAccntType1"
        Me.lbAccntType1.Values.Text = "AccntType1"
        Me.AccntType1TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JPBindingSource, "AccntType1", True))
        Me.AccntType1TextBox.Location = New System.Drawing.Point(570, 72)
        Me.AccntType1TextBox.Name = "AccntType1TextBox"
        Me.AccntType1TextBox.Size = New System.Drawing.Size(250, 20)
        Me.AccntType1TextBox.TabIndex = 18
        Me.lbAccntType2.Location = New System.Drawing.Point(432, 96)
        Me.lbAccntType2.Name = "lbAccntType2"
        Me.lbAccntType2.Values.Text = "AccntType2"
        Me.AccntType2TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JPBindingSource, "AccntType2", True))
        Me.AccntType2TextBox.Location = New System.Drawing.Point(570, 96)
        Me.AccntType2TextBox.Name = "AccntType2TextBox"
        Me.AccntType2TextBox.Size = New System.Drawing.Size(250, 20)
        Me.AccntType2TextBox.TabIndex = 19
        Me.lbVID.Location = New System.Drawing.Point(432, 120)
        Me.lbVID.Name = "lbVID"
        Me.lbVID.Values.Text = "VID"
        Me.VIDTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JPBindingSource, "VID", True))
        Me.VIDTextBox.Location = New System.Drawing.Point(570, 120)
        Me.VIDTextBox.Name = "VIDTextBox"
        Me.VIDTextBox.Size = New System.Drawing.Size(250, 20)
        Me.VIDTextBox.TabIndex = 20
        Me.lbConvRate.Location = New System.Drawing.Point(432, 144)
        Me.lbConvRate.Name = "lbConvRate"
        Me.lbConvRate.Values.Text = "ConvRate"
        Me.ConvRateTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JPBindingSource, "ConvRate", True))
        Me.ConvRateTextBox.Location = New System.Drawing.Point(570, 144)
        Me.ConvRateTextBox.Name = "ConvRateTextBox"
        Me.ConvRateTextBox.Size = New System.Drawing.Size(250, 20)
        Me.ConvRateTextBox.TabIndex = 21
        Me.lbDC.Location = New System.Drawing.Point(432, 168)
        Me.lbDC.Name = "lbDC"
        Me.lbDC.Values.Text = "DC"
        Me.DCTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JPBindingSource, "DC", True))
        Me.DCTextBox.Location = New System.Drawing.Point(570, 168)
        Me.DCTextBox.Name = "DCTextBox"
        Me.DCTextBox.Size = New System.Drawing.Size(250, 20)
        Me.DCTextBox.TabIndex = 22
        Me.lbAnalT0.Location = New System.Drawing.Point(432, 192)
        Me.lbAnalT0.Name = "lbAnalT0"
        Me.lbAnalT0.Values.Text = "AnalT0"
        Me.AnalT0TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JPBindingSource, "AnalT0", True))
        Me.AnalT0TextBox.Location = New System.Drawing.Point(570, 192)
        Me.AnalT0TextBox.Name = "AnalT0TextBox"
        Me.AnalT0TextBox.Size = New System.Drawing.Size(250, 20)
        Me.AnalT0TextBox.TabIndex = 23
        Me.lbAnalT1.Location = New System.Drawing.Point(432, 216)
        Me.lbAnalT1.Name = "lbAnalT1"
        Me.lbAnalT1.Values.Text = "AnalT1"
        Me.AnalT1TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JPBindingSource, "AnalT1", True))
        Me.AnalT1TextBox.Location = New System.Drawing.Point(570, 216)
        Me.AnalT1TextBox.Name = "AnalT1TextBox"
        Me.AnalT1TextBox.Size = New System.Drawing.Size(250, 20)
        Me.AnalT1TextBox.TabIndex = 24
        Me.lbAnalT2.Location = New System.Drawing.Point(432, 240)
        Me.lbAnalT2.Name = "lbAnalT2"
        Me.lbAnalT2.Values.Text = "AnalT2"
        Me.AnalT2TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JPBindingSource, "AnalT2", True))
        Me.AnalT2TextBox.Location = New System.Drawing.Point(570, 240)
        Me.AnalT2TextBox.Name = "AnalT2TextBox"
        Me.AnalT2TextBox.Size = New System.Drawing.Size(250, 20)
        Me.AnalT2TextBox.TabIndex = 25
        Me.lbAnalT3.Location = New System.Drawing.Point(432, 264)
        Me.lbAnalT3.Name = "lbAnalT3"
        Me.lbAnalT3.Values.Text = "AnalT3"
        Me.AnalT3TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JPBindingSource, "AnalT3", True))
        Me.AnalT3TextBox.Location = New System.Drawing.Point(570, 264)
        Me.AnalT3TextBox.Name = "AnalT3TextBox"
        Me.AnalT3TextBox.Size = New System.Drawing.Size(250, 20)
        Me.AnalT3TextBox.TabIndex = 26
        Me.lbAnalT4.Location = New System.Drawing.Point(432, 288)
        Me.lbAnalT4.Name = "lbAnalT4"
        Me.lbAnalT4.Values.Text = "AnalT4"
        Me.AnalT4TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JPBindingSource, "AnalT4", True))
        Me.AnalT4TextBox.Location = New System.Drawing.Point(570, 288)
        Me.AnalT4TextBox.Name = "AnalT4TextBox"
        Me.AnalT4TextBox.Size = New System.Drawing.Size(250, 20)
        Me.AnalT4TextBox.TabIndex = 27
        Me.lbAnalT5.Location = New System.Drawing.Point(432, 312)
        Me.lbAnalT5.Name = "lbAnalT5"
        Me.lbAnalT5.Values.Text = "AnalT5"
        Me.AnalT5TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JPBindingSource, "AnalT5", True))
        Me.AnalT5TextBox.Location = New System.Drawing.Point(570, 312)
        Me.AnalT5TextBox.Name = "AnalT5TextBox"
        Me.AnalT5TextBox.Size = New System.Drawing.Size(250, 20)
        Me.AnalT5TextBox.TabIndex = 28
        Me.lbAnalT6.Location = New System.Drawing.Point(432, 336)
        Me.lbAnalT6.Name = "lbAnalT6"
        Me.lbAnalT6.Values.Text = "AnalT6"
        Me.AnalT6TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JPBindingSource, "AnalT6", True))
        Me.AnalT6TextBox.Location = New System.Drawing.Point(570, 336)
        Me.AnalT6TextBox.Name = "AnalT6TextBox"
        Me.AnalT6TextBox.Size = New System.Drawing.Size(250, 20)
        Me.AnalT6TextBox.TabIndex = 29
        Me.lbAnalT7.Location = New System.Drawing.Point(432, 360)
        Me.lbAnalT7.Name = "lbAnalT7"
        Me.lbAnalT7.Values.Text = "AnalT7"
        Me.AnalT7TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JPBindingSource, "AnalT7", True))
        Me.AnalT7TextBox.Location = New System.Drawing.Point(570, 360)
        Me.AnalT7TextBox.Name = "AnalT7TextBox"
        Me.AnalT7TextBox.Size = New System.Drawing.Size(250, 20)
        Me.AnalT7TextBox.TabIndex = 30
        Me.lbAnalT8.Location = New System.Drawing.Point(432, 384)
        Me.lbAnalT8.Name = "lbAnalT8"
        Me.lbAnalT8.Values.Text = "AnalT8"
        Me.AnalT8TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JPBindingSource, "AnalT8", True))
        Me.AnalT8TextBox.Location = New System.Drawing.Point(570, 384)
        Me.AnalT8TextBox.Name = "AnalT8TextBox"
        Me.AnalT8TextBox.Size = New System.Drawing.Size(250, 20)
        Me.AnalT8TextBox.TabIndex = 31
        Me.lbAnalT9.Location = New System.Drawing.Point(432, 408)
        Me.lbAnalT9.Name = "lbAnalT9"
        Me.lbAnalT9.Values.Text = "AnalT9"
        Me.AnalT9TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JPBindingSource, "AnalT9", True))
        Me.AnalT9TextBox.Location = New System.Drawing.Point(570, 408)
        Me.AnalT9TextBox.Name = "AnalT9TextBox"
        Me.AnalT9TextBox.Size = New System.Drawing.Size(250, 20)
        Me.AnalT9TextBox.TabIndex = 32
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.DataSource = Me.JPBindingSource
        '
        'JPUI
        '
        Me.Name = "JPUI"
        CType(Me.WP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WP.ResumeLayout(False)
        Me.WP.PerformLayout()
        CType(Me.JPBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.key.ResumeLayout(False)
        Me.key.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents JPBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents key As System.Windows.Forms.Panel
    Friend WithEvents lbJrnalType As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents JrnalTypeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbLineNo As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents LineNoTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbLookup As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents LookupTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbLinePrompt As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents LinePromptTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbBaseLineNo As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents BaseLineNoTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbPeriod As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents PeriodTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbTransDate As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents TransDateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbDescriptn As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents DescriptnTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbAccntCode As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AccntCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbAssetCode As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AssetCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbSubCode As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents SubCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbConvCode As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents ConvCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbOtherAmt As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents OtherAmtTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbAmount As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AmountTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbForce As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents ForceCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents lbOnlineAlloc As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents OnlineAllocTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbDueDate As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents DueDateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbAccntType1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AccntType1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbAccntType2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AccntType2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbVID As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents VIDTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbConvRate As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents ConvRateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbDC As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents DCTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbAnalT0 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalT0TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbAnalT1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalT1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbAnalT2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalT2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbAnalT3 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalT3TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbAnalT4 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalT4TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbAnalT5 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalT5TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbAnalT6 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalT6TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbAnalT7 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalT7TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbAnalT8 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalT8TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbAnalT9 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalT9TextBox As System.Windows.Forms.TextBox
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider

End Class
End Namespace
