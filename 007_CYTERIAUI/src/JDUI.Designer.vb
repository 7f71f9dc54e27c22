<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JDUI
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
        Me.JDBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.key = New System.Windows.Forms.Panel
        Me.lbJournalType = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.JournalTypeTextBox = New System.Windows.Forms.TextBox
        Me.lbLookup = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.LookupTextBox = New System.Windows.Forms.TextBox
        Me.lbJournalName = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.JournalNameTextBox = New System.Windows.Forms.TextBox
        Me.lbJournalPresetCode = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.JournalPresetCodeTextBox = New System.Windows.Forms.TextBox
        Me.lbT0 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.T0TextBox = New System.Windows.Forms.TextBox
        Me.lbT1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.T1TextBox = New System.Windows.Forms.TextBox
        Me.lbT2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.T2TextBox = New System.Windows.Forms.TextBox
        Me.lbT3 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.T3TextBox = New System.Windows.Forms.TextBox
        Me.lbT4 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.T4TextBox = New System.Windows.Forms.TextBox
        Me.lbT5 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.T5TextBox = New System.Windows.Forms.TextBox
        Me.lbT6 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.T6TextBox = New System.Windows.Forms.TextBox
        Me.lbT7 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.T7TextBox = New System.Windows.Forms.TextBox
        Me.lbT8 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.T8TextBox = New System.Windows.Forms.TextBox
        Me.lbT9 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.T9TextBox = New System.Windows.Forms.TextBox
        Me.lbSuppressAgeing = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.SuppressAgeingTextBox = New System.Windows.Forms.TextBox
        Me.lbDescriptionPerLine = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.DescriptionPerLineTextBox = New System.Windows.Forms.TextBox
        Me.lbAllocationMarker = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AllocationMarkerTextBox = New System.Windows.Forms.TextBox
        Me.lbNextPeriodReversal = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.NextPeriodReversalTextBox = New System.Windows.Forms.TextBox
        Me.lbAutoReverse = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AutoReverseCheckBox = New System.Windows.Forms.CheckBox
        Me.lbDueDateEntry = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.DueDateEntryCheckBox = New System.Windows.Forms.CheckBox
        Me.lbUniqueReference = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.UniqueReferenceCheckBox = New System.Windows.Forms.CheckBox
        Me.lbCreateWithoutPause = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.CreateWithoutPauseTextBox = New System.Windows.Forms.TextBox
        Me.lbConversion = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.ConversionCheckBox = New System.Windows.Forms.CheckBox
        Me.lbAssetEntry = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AssetEntryCheckBox = New System.Windows.Forms.CheckBox
        Me.lbPettyCashJournal = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.PettyCashJournalCheckBox = New System.Windows.Forms.CheckBox
        Me.lbSuppressJournalEntry = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.SuppressJournalEntryTextBox = New System.Windows.Forms.TextBox
        Me.lbSuppressJournalImport = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.SuppressJournalImportTextBox = New System.Windows.Forms.TextBox
        Me.lbSuppressAccountAllocation = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.SuppressAccountAllocationTextBox = New System.Windows.Forms.TextBox
        Me.lbSequenceCode = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.SequenceCodeTextBox = New System.Windows.Forms.TextBox
        Me.lbTransactionSequenceNumber = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.TransactionSequenceNumberTextBox = New System.Windows.Forms.TextBox
        Me.lbInputDiscountAccount = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.InputDiscountAccountTextBox = New System.Windows.Forms.TextBox
        Me.lbOutputDiscountAccount = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.OutputDiscountAccountTextBox = New System.Windows.Forms.TextBox
        Me.lbDiscountTotalPercent = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.DiscountTotalPercentTextBox = New System.Windows.Forms.TextBox
        Me.lbDiscountTotalValue = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.DiscountTotalValueTextBox = New System.Windows.Forms.TextBox
        Me.lbAutoTaxIndicator = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AutoTaxIndicatorTextBox = New System.Windows.Forms.TextBox
        Me.lbTaxDebitIndicator = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.TaxDebitIndicatorTextBox = New System.Windows.Forms.TextBox
        Me.lbTaxCreditIndicator = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.TaxCreditIndicatorTextBox = New System.Windows.Forms.TextBox
        Me.lbTaxCreditorTradeIndicator = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.TaxCreditorTradeIndicatorTextBox = New System.Windows.Forms.TextBox
        Me.lbTaxProfitOrLossIndicator = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.TaxProfitOrLossIndicatorTextBox = New System.Windows.Forms.TextBox
        Me.lbTaxBalanceSheetIndicator = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.TaxBalanceSheetIndicatorTextBox = New System.Windows.Forms.TextBox
        Me.lbTaxMemoIndicator = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.TaxMemoIndicatorTextBox = New System.Windows.Forms.TextBox
        Me.lbStopCreditIndicator = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.StopCreditIndicatorTextBox = New System.Windows.Forms.TextBox
        Me.lbStopDebitIndicator = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.StopDebitIndicatorTextBox = New System.Windows.Forms.TextBox
        Me.lbStopCreditorTradeIndicator = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.StopCreditorTradeIndicatorTextBox = New System.Windows.Forms.TextBox
        Me.lbStopProfitOrLossIndicator = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.StopProfitOrLossIndicatorTextBox = New System.Windows.Forms.TextBox
        Me.lbStopBalanceSheetIndicator = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.StopBalanceSheetIndicatorTextBox = New System.Windows.Forms.TextBox
        Me.lbStopMemoIndicator = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.StopMemoIndicatorTextBox = New System.Windows.Forms.TextBox
        Me.lbIoTaxIndicator = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.IoTaxIndicatorTextBox = New System.Windows.Forms.TextBox
        Me.lbOtherAmtBalOv = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.OtherAmtBalOvTextBox = New System.Windows.Forms.TextBox
        Me.lbDag = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.DagTextBox = New System.Windows.Forms.TextBox
        Me.lbReportDefinition = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.ReportDefinitionTextBox = New System.Windows.Forms.TextBox
        Me.lbDocNumPref1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.DocNumPref1TextBox = New System.Windows.Forms.TextBox
        Me.lbRegex1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.Regex1TextBox = New System.Windows.Forms.TextBox
        Me.lbSample1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.Sample1TextBox = New System.Windows.Forms.TextBox
        Me.lbDocNumPref2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.DocNumPref2TextBox = New System.Windows.Forms.TextBox
        Me.lbRegex2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.Regex2TextBox = New System.Windows.Forms.TextBox
        Me.lbSample2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.Sample2TextBox = New System.Windows.Forms.TextBox
        Me.lbDocNumPref3 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.DocNumPref3TextBox = New System.Windows.Forms.TextBox
        Me.lbRegex3 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.Regex3TextBox = New System.Windows.Forms.TextBox
        Me.lbSample3 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.Sample3TextBox = New System.Windows.Forms.TextBox
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.WP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WP.SuspendLayout()
        CType(Me.JDBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.key.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WP
        '
        Me.WP.Controls.Add(Me.key)
        Me.WP.Controls.Add(Me.lbJournalType)
        Me.WP.Controls.Add(Me.lbLookup)
        Me.WP.Controls.Add(Me.LookupTextBox)
        Me.WP.Controls.Add(Me.lbJournalName)
        Me.WP.Controls.Add(Me.JournalNameTextBox)
        Me.WP.Controls.Add(Me.lbJournalPresetCode)
        Me.WP.Controls.Add(Me.JournalPresetCodeTextBox)
        Me.WP.Controls.Add(Me.lbT0)
        Me.WP.Controls.Add(Me.T0TextBox)
        Me.WP.Controls.Add(Me.lbT1)
        Me.WP.Controls.Add(Me.T1TextBox)
        Me.WP.Controls.Add(Me.lbT2)
        Me.WP.Controls.Add(Me.T2TextBox)
        Me.WP.Controls.Add(Me.lbT3)
        Me.WP.Controls.Add(Me.T3TextBox)
        Me.WP.Controls.Add(Me.lbT4)
        Me.WP.Controls.Add(Me.T4TextBox)
        Me.WP.Controls.Add(Me.lbT5)
        Me.WP.Controls.Add(Me.T5TextBox)
        Me.WP.Controls.Add(Me.lbT6)
        Me.WP.Controls.Add(Me.T6TextBox)
        Me.WP.Controls.Add(Me.lbT7)
        Me.WP.Controls.Add(Me.T7TextBox)
        Me.WP.Controls.Add(Me.lbT8)
        Me.WP.Controls.Add(Me.T8TextBox)
        Me.WP.Controls.Add(Me.lbT9)
        Me.WP.Controls.Add(Me.T9TextBox)
        Me.WP.Controls.Add(Me.lbSuppressAgeing)
        Me.WP.Controls.Add(Me.SuppressAgeingTextBox)
        Me.WP.Controls.Add(Me.lbDescriptionPerLine)
        Me.WP.Controls.Add(Me.DescriptionPerLineTextBox)
        Me.WP.Controls.Add(Me.lbAllocationMarker)
        Me.WP.Controls.Add(Me.AllocationMarkerTextBox)
        Me.WP.Controls.Add(Me.lbNextPeriodReversal)
        Me.WP.Controls.Add(Me.NextPeriodReversalTextBox)
        Me.WP.Controls.Add(Me.lbAutoReverse)
        Me.WP.Controls.Add(Me.AutoReverseCheckBox)
        Me.WP.Controls.Add(Me.lbDueDateEntry)
        Me.WP.Controls.Add(Me.DueDateEntryCheckBox)
        Me.WP.Controls.Add(Me.lbUniqueReference)
        Me.WP.Controls.Add(Me.UniqueReferenceCheckBox)
        Me.WP.Controls.Add(Me.lbCreateWithoutPause)
        Me.WP.Controls.Add(Me.CreateWithoutPauseTextBox)
        Me.WP.Controls.Add(Me.lbConversion)
        Me.WP.Controls.Add(Me.ConversionCheckBox)
        Me.WP.Controls.Add(Me.lbAssetEntry)
        Me.WP.Controls.Add(Me.AssetEntryCheckBox)
        Me.WP.Controls.Add(Me.lbPettyCashJournal)
        Me.WP.Controls.Add(Me.PettyCashJournalCheckBox)
        Me.WP.Controls.Add(Me.lbSuppressJournalEntry)
        Me.WP.Controls.Add(Me.SuppressJournalEntryTextBox)
        Me.WP.Controls.Add(Me.lbSuppressJournalImport)
        Me.WP.Controls.Add(Me.SuppressJournalImportTextBox)
        Me.WP.Controls.Add(Me.lbSuppressAccountAllocation)
        Me.WP.Controls.Add(Me.SuppressAccountAllocationTextBox)
        Me.WP.Controls.Add(Me.lbSequenceCode)
        Me.WP.Controls.Add(Me.SequenceCodeTextBox)
        Me.WP.Controls.Add(Me.lbTransactionSequenceNumber)
        Me.WP.Controls.Add(Me.TransactionSequenceNumberTextBox)
        Me.WP.Controls.Add(Me.lbInputDiscountAccount)
        Me.WP.Controls.Add(Me.InputDiscountAccountTextBox)
        Me.WP.Controls.Add(Me.lbOutputDiscountAccount)
        Me.WP.Controls.Add(Me.OutputDiscountAccountTextBox)
        Me.WP.Controls.Add(Me.lbDiscountTotalPercent)
        Me.WP.Controls.Add(Me.DiscountTotalPercentTextBox)
        Me.WP.Controls.Add(Me.lbDiscountTotalValue)
        Me.WP.Controls.Add(Me.DiscountTotalValueTextBox)
        Me.WP.Controls.Add(Me.lbAutoTaxIndicator)
        Me.WP.Controls.Add(Me.AutoTaxIndicatorTextBox)
        Me.WP.Controls.Add(Me.lbTaxDebitIndicator)
        Me.WP.Controls.Add(Me.TaxDebitIndicatorTextBox)
        Me.WP.Controls.Add(Me.lbTaxCreditIndicator)
        Me.WP.Controls.Add(Me.TaxCreditIndicatorTextBox)
        Me.WP.Controls.Add(Me.lbTaxCreditorTradeIndicator)
        Me.WP.Controls.Add(Me.TaxCreditorTradeIndicatorTextBox)
        Me.WP.Controls.Add(Me.lbTaxProfitOrLossIndicator)
        Me.WP.Controls.Add(Me.TaxProfitOrLossIndicatorTextBox)
        Me.WP.Controls.Add(Me.lbTaxBalanceSheetIndicator)
        Me.WP.Controls.Add(Me.TaxBalanceSheetIndicatorTextBox)
        Me.WP.Controls.Add(Me.lbTaxMemoIndicator)
        Me.WP.Controls.Add(Me.TaxMemoIndicatorTextBox)
        Me.WP.Controls.Add(Me.lbStopCreditIndicator)
        Me.WP.Controls.Add(Me.StopCreditIndicatorTextBox)
        Me.WP.Controls.Add(Me.lbStopDebitIndicator)
        Me.WP.Controls.Add(Me.StopDebitIndicatorTextBox)
        Me.WP.Controls.Add(Me.lbStopCreditorTradeIndicator)
        Me.WP.Controls.Add(Me.StopCreditorTradeIndicatorTextBox)
        Me.WP.Controls.Add(Me.lbStopProfitOrLossIndicator)
        Me.WP.Controls.Add(Me.StopProfitOrLossIndicatorTextBox)
        Me.WP.Controls.Add(Me.lbStopBalanceSheetIndicator)
        Me.WP.Controls.Add(Me.StopBalanceSheetIndicatorTextBox)
        Me.WP.Controls.Add(Me.lbStopMemoIndicator)
        Me.WP.Controls.Add(Me.StopMemoIndicatorTextBox)
        Me.WP.Controls.Add(Me.lbIoTaxIndicator)
        Me.WP.Controls.Add(Me.IoTaxIndicatorTextBox)
        Me.WP.Controls.Add(Me.lbOtherAmtBalOv)
        Me.WP.Controls.Add(Me.OtherAmtBalOvTextBox)
        Me.WP.Controls.Add(Me.lbDag)
        Me.WP.Controls.Add(Me.DagTextBox)
        Me.WP.Controls.Add(Me.lbReportDefinition)
        Me.WP.Controls.Add(Me.ReportDefinitionTextBox)
        Me.WP.Controls.Add(Me.lbDocNumPref1)
        Me.WP.Controls.Add(Me.DocNumPref1TextBox)
        Me.WP.Controls.Add(Me.lbRegex1)
        Me.WP.Controls.Add(Me.Regex1TextBox)
        Me.WP.Controls.Add(Me.lbSample1)
        Me.WP.Controls.Add(Me.Sample1TextBox)
        Me.WP.Controls.Add(Me.lbDocNumPref2)
        Me.WP.Controls.Add(Me.DocNumPref2TextBox)
        Me.WP.Controls.Add(Me.lbRegex2)
        Me.WP.Controls.Add(Me.Regex2TextBox)
        Me.WP.Controls.Add(Me.lbSample2)
        Me.WP.Controls.Add(Me.Sample2TextBox)
        Me.WP.Controls.Add(Me.lbDocNumPref3)
        Me.WP.Controls.Add(Me.DocNumPref3TextBox)
        Me.WP.Controls.Add(Me.lbRegex3)
        Me.WP.Controls.Add(Me.Regex3TextBox)
        Me.WP.Controls.Add(Me.lbSample3)
        Me.WP.Controls.Add(Me.Sample3TextBox)
        '
        'JDBindingSource
        '
        Me.JDBindingSource.DataSource = GetType(CYTERIA.BO.LA.JD)
        '
        'key
        '
        Me.key.Controls.Add(Me.JournalTypeTextBox)
        Me.key.Location = New System.Drawing.Point(150, 8)
        Me.key.Name = "key"
        Me.key.Size = New System.Drawing.Size(170, 24)
        Me.lbJournalType.Location = New System.Drawing.Point(12, 8)
        Me.lbJournalType.Name = "lbJournalType"
        Me.lbJournalType.Values.Text = "JournalType"
        Me.JournalTypeTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.JournalTypeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "JournalType", True))
        Me.JournalTypeTextBox.Location = New System.Drawing.Point(0, 0)
        Me.JournalTypeTextBox.Name = "JournalTypeTextBox"
        Me.JournalTypeTextBox.Size = New System.Drawing.Size(160, 20)
        Me.JournalTypeTextBox.TabIndex = 1
        Me.lbLookup.Location = New System.Drawing.Point(12, 48)
        Me.lbLookup.Name = "lbLookup"
        Me.lbLookup.Values.Text = "Lookup"
        Me.LookupTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "Lookup", True))
        Me.LookupTextBox.Location = New System.Drawing.Point(150, 48)
        Me.LookupTextBox.Name = "LookupTextBox"
        Me.LookupTextBox.Size = New System.Drawing.Size(250, 20)
        Me.LookupTextBox.TabIndex = 2
        Me.lbJournalName.Location = New System.Drawing.Point(12, 72)
        Me.lbJournalName.Name = "lbJournalName"
        Me.lbJournalName.Values.Text = "JournalName"
        Me.JournalNameTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "JournalName", True))
        Me.JournalNameTextBox.Location = New System.Drawing.Point(150, 72)
        Me.JournalNameTextBox.Name = "JournalNameTextBox"
        Me.JournalNameTextBox.Size = New System.Drawing.Size(250, 20)
        Me.JournalNameTextBox.TabIndex = 3
        Me.lbJournalPresetCode.Location = New System.Drawing.Point(12, 96)
        Me.lbJournalPresetCode.Name = "lbJournalPresetCode"
        Me.lbJournalPresetCode.Values.Text = "JournalPresetCode"
        Me.JournalPresetCodeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "JournalPresetCode", True))
        Me.JournalPresetCodeTextBox.Location = New System.Drawing.Point(150, 96)
        Me.JournalPresetCodeTextBox.Name = "JournalPresetCodeTextBox"
        Me.JournalPresetCodeTextBox.Size = New System.Drawing.Size(250, 20)
        Me.JournalPresetCodeTextBox.TabIndex = 4
        Me.lbT0.Location = New System.Drawing.Point(12, 120)
        Me.lbT0.Name = "lbT0"
        Me.lbT0.Values.Text = "T0"
        Me.T0TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "T0", True))
        Me.T0TextBox.Location = New System.Drawing.Point(150, 120)
        Me.T0TextBox.Name = "T0TextBox"
        Me.T0TextBox.Size = New System.Drawing.Size(250, 20)
        Me.T0TextBox.TabIndex = 5
        Me.lbT1.Location = New System.Drawing.Point(12, 144)
        Me.lbT1.Name = "lbT1"
        Me.lbT1.Values.Text = "T1"
        Me.T1TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "T1", True))
        Me.T1TextBox.Location = New System.Drawing.Point(150, 144)
        Me.T1TextBox.Name = "T1TextBox"
        Me.T1TextBox.Size = New System.Drawing.Size(250, 20)
        Me.T1TextBox.TabIndex = 6
        Me.lbT2.Location = New System.Drawing.Point(12, 168)
        Me.lbT2.Name = "lbT2"
        Me.lbT2.Values.Text = "T2"
        Me.T2TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "T2", True))
        Me.T2TextBox.Location = New System.Drawing.Point(150, 168)
        Me.T2TextBox.Name = "T2TextBox"
        Me.T2TextBox.Size = New System.Drawing.Size(250, 20)
        Me.T2TextBox.TabIndex = 7
        Me.lbT3.Location = New System.Drawing.Point(12, 192)
        Me.lbT3.Name = "lbT3"
        Me.lbT3.Values.Text = "T3"
        Me.T3TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "T3", True))
        Me.T3TextBox.Location = New System.Drawing.Point(150, 192)
        Me.T3TextBox.Name = "T3TextBox"
        Me.T3TextBox.Size = New System.Drawing.Size(250, 20)
        Me.T3TextBox.TabIndex = 8
        Me.lbT4.Location = New System.Drawing.Point(12, 216)
        Me.lbT4.Name = "lbT4"
        Me.lbT4.Values.Text = "T4"
        Me.T4TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "T4", True))
        Me.T4TextBox.Location = New System.Drawing.Point(150, 216)
        Me.T4TextBox.Name = "T4TextBox"
        Me.T4TextBox.Size = New System.Drawing.Size(250, 20)
        Me.T4TextBox.TabIndex = 9
        Me.lbT5.Location = New System.Drawing.Point(12, 240)
        Me.lbT5.Name = "lbT5"
        Me.lbT5.Values.Text = "T5"
        Me.T5TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "T5", True))
        Me.T5TextBox.Location = New System.Drawing.Point(150, 240)
        Me.T5TextBox.Name = "T5TextBox"
        Me.T5TextBox.Size = New System.Drawing.Size(250, 20)
        Me.T5TextBox.TabIndex = 10
        Me.lbT6.Location = New System.Drawing.Point(12, 264)
        Me.lbT6.Name = "lbT6"
        Me.lbT6.Values.Text = "T6"
        Me.T6TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "T6", True))
        Me.T6TextBox.Location = New System.Drawing.Point(150, 264)
        Me.T6TextBox.Name = "T6TextBox"
        Me.T6TextBox.Size = New System.Drawing.Size(250, 20)
        Me.T6TextBox.TabIndex = 11
        Me.lbT7.Location = New System.Drawing.Point(12, 288)
        Me.lbT7.Name = "lbT7"
        Me.lbT7.Values.Text = "T7"
        Me.T7TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "T7", True))
        Me.T7TextBox.Location = New System.Drawing.Point(150, 288)
        Me.T7TextBox.Name = "T7TextBox"
        Me.T7TextBox.Size = New System.Drawing.Size(250, 20)
        Me.T7TextBox.TabIndex = 12
        Me.lbT8.Location = New System.Drawing.Point(12, 312)
        Me.lbT8.Name = "lbT8"
        Me.lbT8.Values.Text = "T8"
        Me.T8TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "T8", True))
        Me.T8TextBox.Location = New System.Drawing.Point(150, 312)
        Me.T8TextBox.Name = "T8TextBox"
        Me.T8TextBox.Size = New System.Drawing.Size(250, 20)
        Me.T8TextBox.TabIndex = 13
        Me.lbT9.Location = New System.Drawing.Point(12, 336)
        Me.lbT9.Name = "lbT9"
        Me.lbT9.Values.Text = "T9"
        Me.T9TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "T9", True))
        Me.T9TextBox.Location = New System.Drawing.Point(150, 336)
        Me.T9TextBox.Name = "T9TextBox"
        Me.T9TextBox.Size = New System.Drawing.Size(250, 20)
        Me.T9TextBox.TabIndex = 14
        Me.lbSuppressAgeing.Location = New System.Drawing.Point(12, 360)
        Me.lbSuppressAgeing.Name = "lbSuppressAgeing"
        Me.lbSuppressAgeing.Values.Text = "SuppressAgeing"
        Me.SuppressAgeingTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "SuppressAgeing", True))
        Me.SuppressAgeingTextBox.Location = New System.Drawing.Point(150, 360)
        Me.SuppressAgeingTextBox.Name = "SuppressAgeingTextBox"
        Me.SuppressAgeingTextBox.Size = New System.Drawing.Size(250, 20)
        Me.SuppressAgeingTextBox.TabIndex = 15
        Me.lbDescriptionPerLine.Location = New System.Drawing.Point(12, 384)
        Me.lbDescriptionPerLine.Name = "lbDescriptionPerLine"
        Me.lbDescriptionPerLine.Values.Text = "DescriptionPerLine"
        Me.DescriptionPerLineTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "DescriptionPerLine", True))
        Me.DescriptionPerLineTextBox.Location = New System.Drawing.Point(150, 384)
        Me.DescriptionPerLineTextBox.Name = "DescriptionPerLineTextBox"
        Me.DescriptionPerLineTextBox.Size = New System.Drawing.Size(250, 20)
        Me.DescriptionPerLineTextBox.TabIndex = 16
        Me.lbAllocationMarker.Location = New System.Drawing.Point(12, 408)
        Me.lbAllocationMarker.Name = "lbAllocationMarker"
        Me.lbAllocationMarker.Values.Text = "AllocationMarker"
        Me.AllocationMarkerTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "AllocationMarker", True))
        Me.AllocationMarkerTextBox.Location = New System.Drawing.Point(150, 408)
        Me.AllocationMarkerTextBox.Name = "AllocationMarkerTextBox"
        Me.AllocationMarkerTextBox.Size = New System.Drawing.Size(250, 20)
        Me.AllocationMarkerTextBox.TabIndex = 17
        Me.lbNextPeriodReversal.Location = New System.Drawing.Point(12, 432)
        Me.lbNextPeriodReversal.Name = "lbNextPeriodReversal"
        Me.lbNextPeriodReversal.Values.Text = "NextPeriodReversal"
        Me.NextPeriodReversalTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "NextPeriodReversal", True))
        Me.NextPeriodReversalTextBox.Location = New System.Drawing.Point(150, 432)
        Me.NextPeriodReversalTextBox.Name = "NextPeriodReversalTextBox"
        Me.NextPeriodReversalTextBox.Size = New System.Drawing.Size(250, 20)
        Me.NextPeriodReversalTextBox.TabIndex = 18
        Me.lbAutoReverse.Location = New System.Drawing.Point(12, 456)
        Me.lbAutoReverse.Name = "lbAutoReverse"
        Me.lbAutoReverse.Values.Text = "AutoReverse"
        Me.AutoReverseCheckBox.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.JDBindingSource, "AutoReverse", True))
        Me.AutoReverseCheckBox.Location = New System.Drawing.Point(150, 456)
        Me.AutoReverseCheckBox.Name = "AutoReverseCheckBox"
        Me.AutoReverseCheckBox.Size = New System.Drawing.Size(20, 20)
        Me.AutoReverseCheckBox.TabIndex = 19
        Me.lbDueDateEntry.Location = New System.Drawing.Point(12, 480)
        Me.lbDueDateEntry.Name = "lbDueDateEntry"
        Me.lbDueDateEntry.Values.Text = "DueDateEntry"
        Me.DueDateEntryCheckBox.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.JDBindingSource, "DueDateEntry", True))
        Me.DueDateEntryCheckBox.Location = New System.Drawing.Point(150, 480)
        Me.DueDateEntryCheckBox.Name = "DueDateEntryCheckBox"
        Me.DueDateEntryCheckBox.Size = New System.Drawing.Size(20, 20)
        Me.DueDateEntryCheckBox.TabIndex = 20
        Me.lbUniqueReference.Location = New System.Drawing.Point(12, 504)
        Me.lbUniqueReference.Name = "lbUniqueReference"
        Me.lbUniqueReference.Values.Text = "UniqueReference"
        Me.UniqueReferenceCheckBox.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.JDBindingSource, "UniqueReference", True))
        Me.UniqueReferenceCheckBox.Location = New System.Drawing.Point(150, 504)
        Me.UniqueReferenceCheckBox.Name = "UniqueReferenceCheckBox"
        Me.UniqueReferenceCheckBox.Size = New System.Drawing.Size(20, 20)
        Me.UniqueReferenceCheckBox.TabIndex = 21
        Me.lbCreateWithoutPause.Location = New System.Drawing.Point(12, 528)
        Me.lbCreateWithoutPause.Name = "lbCreateWithoutPause"
        Me.lbCreateWithoutPause.Values.Text = "CreateWithoutPause"
        Me.CreateWithoutPauseTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "CreateWithoutPause", True))
        Me.CreateWithoutPauseTextBox.Location = New System.Drawing.Point(150, 528)
        Me.CreateWithoutPauseTextBox.Name = "CreateWithoutPauseTextBox"
        Me.CreateWithoutPauseTextBox.Size = New System.Drawing.Size(250, 20)
        Me.CreateWithoutPauseTextBox.TabIndex = 22
        Me.lbConversion.Location = New System.Drawing.Point(12, 552)
        Me.lbConversion.Name = "lbConversion"
        Me.lbConversion.Values.Text = "Conversion"
        Me.ConversionCheckBox.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.JDBindingSource, "Conversion", True))
        Me.ConversionCheckBox.Location = New System.Drawing.Point(150, 552)
        Me.ConversionCheckBox.Name = "ConversionCheckBox"
        Me.ConversionCheckBox.Size = New System.Drawing.Size(20, 20)
        Me.ConversionCheckBox.TabIndex = 23
        Me.lbAssetEntry.Location = New System.Drawing.Point(12, 576)
        Me.lbAssetEntry.Name = "lbAssetEntry"
        Me.lbAssetEntry.Values.Text = "AssetEntry"
        Me.AssetEntryCheckBox.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.JDBindingSource, "AssetEntry", True))
        Me.AssetEntryCheckBox.Location = New System.Drawing.Point(150, 576)
        Me.AssetEntryCheckBox.Name = "AssetEntryCheckBox"
        Me.AssetEntryCheckBox.Size = New System.Drawing.Size(20, 20)
        Me.AssetEntryCheckBox.TabIndex = 24
        Me.lbPettyCashJournal.Location = New System.Drawing.Point(12, 600)
        Me.lbPettyCashJournal.Name = "lbPettyCashJournal"
        Me.lbPettyCashJournal.Values.Text = "PettyCashJournal"
        Me.PettyCashJournalCheckBox.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.JDBindingSource, "PettyCashJournal", True))
        Me.PettyCashJournalCheckBox.Location = New System.Drawing.Point(150, 600)
        Me.PettyCashJournalCheckBox.Name = "PettyCashJournalCheckBox"
        Me.PettyCashJournalCheckBox.Size = New System.Drawing.Size(20, 20)
        Me.PettyCashJournalCheckBox.TabIndex = 25
        Me.lbSuppressJournalEntry.Location = New System.Drawing.Point(12, 624)
        Me.lbSuppressJournalEntry.Name = "lbSuppressJournalEntry"
        Me.lbSuppressJournalEntry.Values.Text = "SuppressJournalEntry"
        Me.SuppressJournalEntryTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "SuppressJournalEntry", True))
        Me.SuppressJournalEntryTextBox.Location = New System.Drawing.Point(150, 624)
        Me.SuppressJournalEntryTextBox.Name = "SuppressJournalEntryTextBox"
        Me.SuppressJournalEntryTextBox.Size = New System.Drawing.Size(250, 20)
        Me.SuppressJournalEntryTextBox.TabIndex = 26
        Me.lbSuppressJournalImport.Location = New System.Drawing.Point(12, 648)
        Me.lbSuppressJournalImport.Name = "lbSuppressJournalImport"
        Me.lbSuppressJournalImport.Values.Text = "SuppressJournalImport"
        Me.SuppressJournalImportTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "SuppressJournalImport", True))
        Me.SuppressJournalImportTextBox.Location = New System.Drawing.Point(150, 648)
        Me.SuppressJournalImportTextBox.Name = "SuppressJournalImportTextBox"
        Me.SuppressJournalImportTextBox.Size = New System.Drawing.Size(250, 20)
        Me.SuppressJournalImportTextBox.TabIndex = 27
        Me.lbSuppressAccountAllocation.Location = New System.Drawing.Point(12, 672)
        Me.lbSuppressAccountAllocation.Name = "lbSuppressAccountAllocation"
        Me.lbSuppressAccountAllocation.Values.Text = "SuppressAccountAllocation"
        Me.SuppressAccountAllocationTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "SuppressAccountAllocation", True))
        Me.SuppressAccountAllocationTextBox.Location = New System.Drawing.Point(150, 672)
        Me.SuppressAccountAllocationTextBox.Name = "SuppressAccountAllocationTextBox"
        Me.SuppressAccountAllocationTextBox.Size = New System.Drawing.Size(250, 20)
        Me.SuppressAccountAllocationTextBox.TabIndex = 28
        Me.lbSequenceCode.Location = New System.Drawing.Point(12, 696)
        Me.lbSequenceCode.Name = "lbSequenceCode"
        Me.lbSequenceCode.Values.Text = "SequenceCode"
        Me.SequenceCodeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "SequenceCode", True))
        Me.SequenceCodeTextBox.Location = New System.Drawing.Point(150, 696)
        Me.SequenceCodeTextBox.Name = "SequenceCodeTextBox"
        Me.SequenceCodeTextBox.Size = New System.Drawing.Size(250, 20)
        Me.SequenceCodeTextBox.TabIndex = 29
        Me.lbTransactionSequenceNumber.Location = New System.Drawing.Point(12, 720)
        Me.lbTransactionSequenceNumber.Name = "lbTransactionSequenceNumber"
        Me.lbTransactionSequenceNumber.Values.Text = "TransactionSequenceNumber"
        Me.TransactionSequenceNumberTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "TransactionSequenceNumber", True))
        Me.TransactionSequenceNumberTextBox.Location = New System.Drawing.Point(150, 720)
        Me.TransactionSequenceNumberTextBox.Name = "TransactionSequenceNumberTextBox"
        Me.TransactionSequenceNumberTextBox.Size = New System.Drawing.Size(250, 20)
        Me.TransactionSequenceNumberTextBox.TabIndex = 30
        Me.lbInputDiscountAccount.Location = New System.Drawing.Point(12, 744)
        Me.lbInputDiscountAccount.Name = "lbInputDiscountAccount"
        Me.lbInputDiscountAccount.Values.Text = "InputDiscountAccount"
        Me.InputDiscountAccountTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "InputDiscountAccount", True))
        Me.InputDiscountAccountTextBox.Location = New System.Drawing.Point(150, 744)
        Me.InputDiscountAccountTextBox.Name = "InputDiscountAccountTextBox"
        Me.InputDiscountAccountTextBox.Size = New System.Drawing.Size(250, 20)
        Me.InputDiscountAccountTextBox.TabIndex = 31
        Me.lbOutputDiscountAccount.Location = New System.Drawing.Point(432, 48)
        Me.lbOutputDiscountAccount.Name = "lbOutputDiscountAccount"
        Me.lbOutputDiscountAccount.Values.Text = "OutputDiscountAccount"
        Me.OutputDiscountAccountTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "OutputDiscountAccount", True))
        Me.OutputDiscountAccountTextBox.Location = New System.Drawing.Point(570, 48)
        Me.OutputDiscountAccountTextBox.Name = "OutputDiscountAccountTextBox"
        Me.OutputDiscountAccountTextBox.Size = New System.Drawing.Size(250, 20)
        Me.OutputDiscountAccountTextBox.TabIndex = 32
        Me.lbDiscountTotalPercent.Location = New System.Drawing.Point(432, 72)
        Me.lbDiscountTotalPercent.Name = "lbDiscountTotalPercent"
        Me.lbDiscountTotalPercent.Values.Text = "DiscountTotalPercent"
        Me.DiscountTotalPercentTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "DiscountTotalPercent", True))
        Me.DiscountTotalPercentTextBox.Location = New System.Drawing.Point(570, 72)
        Me.DiscountTotalPercentTextBox.Name = "DiscountTotalPercentTextBox"
        Me.DiscountTotalPercentTextBox.Size = New System.Drawing.Size(250, 20)
        Me.DiscountTotalPercentTextBox.TabIndex = 33
        Me.lbDiscountTotalValue.Location = New System.Drawing.Point(432, 96)
        Me.lbDiscountTotalValue.Name = "lbDiscountTotalValue"
        Me.lbDiscountTotalValue.Values.Text = "DiscountTotalValue"
        Me.DiscountTotalValueTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "DiscountTotalValue", True))
        Me.DiscountTotalValueTextBox.Location = New System.Drawing.Point(570, 96)
        Me.DiscountTotalValueTextBox.Name = "DiscountTotalValueTextBox"
        Me.DiscountTotalValueTextBox.Size = New System.Drawing.Size(250, 20)
        Me.DiscountTotalValueTextBox.TabIndex = 34
        Me.lbAutoTaxIndicator.Location = New System.Drawing.Point(432, 120)
        Me.lbAutoTaxIndicator.Name = "lbAutoTaxIndicator"
        Me.lbAutoTaxIndicator.Values.Text = "AutoTaxIndicator"
        Me.AutoTaxIndicatorTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "AutoTaxIndicator", True))
        Me.AutoTaxIndicatorTextBox.Location = New System.Drawing.Point(570, 120)
        Me.AutoTaxIndicatorTextBox.Name = "AutoTaxIndicatorTextBox"
        Me.AutoTaxIndicatorTextBox.Size = New System.Drawing.Size(250, 20)
        Me.AutoTaxIndicatorTextBox.TabIndex = 35
        Me.lbTaxDebitIndicator.Location = New System.Drawing.Point(432, 144)
        Me.lbTaxDebitIndicator.Name = "lbTaxDebitIndicator"
        Me.lbTaxDebitIndicator.Values.Text = "TaxDebitIndicator"
        Me.TaxDebitIndicatorTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "TaxDebitIndicator", True))
        Me.TaxDebitIndicatorTextBox.Location = New System.Drawing.Point(570, 144)
        Me.TaxDebitIndicatorTextBox.Name = "TaxDebitIndicatorTextBox"
        Me.TaxDebitIndicatorTextBox.Size = New System.Drawing.Size(250, 20)
        Me.TaxDebitIndicatorTextBox.TabIndex = 36
        Me.lbTaxCreditIndicator.Location = New System.Drawing.Point(432, 168)
        Me.lbTaxCreditIndicator.Name = "lbTaxCreditIndicator"
        Me.lbTaxCreditIndicator.Values.Text = "TaxCreditIndicator"
        Me.TaxCreditIndicatorTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "TaxCreditIndicator", True))
        Me.TaxCreditIndicatorTextBox.Location = New System.Drawing.Point(570, 168)
        Me.TaxCreditIndicatorTextBox.Name = "TaxCreditIndicatorTextBox"
        Me.TaxCreditIndicatorTextBox.Size = New System.Drawing.Size(250, 20)
        Me.TaxCreditIndicatorTextBox.TabIndex = 37
        Me.lbTaxCreditorTradeIndicator.Location = New System.Drawing.Point(432, 192)
        Me.lbTaxCreditorTradeIndicator.Name = "lbTaxCreditorTradeIndicator"
        Me.lbTaxCreditorTradeIndicator.Values.Text = "TaxCreditorTradeIndicator"
        Me.TaxCreditorTradeIndicatorTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "TaxCreditorTradeIndicator", True))
        Me.TaxCreditorTradeIndicatorTextBox.Location = New System.Drawing.Point(570, 192)
        Me.TaxCreditorTradeIndicatorTextBox.Name = "TaxCreditorTradeIndicatorTextBox"
        Me.TaxCreditorTradeIndicatorTextBox.Size = New System.Drawing.Size(250, 20)
        Me.TaxCreditorTradeIndicatorTextBox.TabIndex = 38
        Me.lbTaxProfitOrLossIndicator.Location = New System.Drawing.Point(432, 216)
        Me.lbTaxProfitOrLossIndicator.Name = "lbTaxProfitOrLossIndicator"
        Me.lbTaxProfitOrLossIndicator.Values.Text = "TaxProfitOrLossIndicator"
        Me.TaxProfitOrLossIndicatorTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "TaxProfitOrLossIndicator", True))
        Me.TaxProfitOrLossIndicatorTextBox.Location = New System.Drawing.Point(570, 216)
        Me.TaxProfitOrLossIndicatorTextBox.Name = "TaxProfitOrLossIndicatorTextBox"
        Me.TaxProfitOrLossIndicatorTextBox.Size = New System.Drawing.Size(250, 20)
        Me.TaxProfitOrLossIndicatorTextBox.TabIndex = 39
        Me.lbTaxBalanceSheetIndicator.Location = New System.Drawing.Point(432, 240)
        Me.lbTaxBalanceSheetIndicator.Name = "lbTaxBalanceSheetIndicator"
        Me.lbTaxBalanceSheetIndicator.Values.Text = "TaxBalanceSheetIndicator"
        Me.TaxBalanceSheetIndicatorTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "TaxBalanceSheetIndicator", True))
        Me.TaxBalanceSheetIndicatorTextBox.Location = New System.Drawing.Point(570, 240)
        Me.TaxBalanceSheetIndicatorTextBox.Name = "TaxBalanceSheetIndicatorTextBox"
        Me.TaxBalanceSheetIndicatorTextBox.Size = New System.Drawing.Size(250, 20)
        Me.TaxBalanceSheetIndicatorTextBox.TabIndex = 40
        Me.lbTaxMemoIndicator.Location = New System.Drawing.Point(432, 264)
        Me.lbTaxMemoIndicator.Name = "lbTaxMemoIndicator"
        Me.lbTaxMemoIndicator.Values.Text = "TaxMemoIndicator"
        Me.TaxMemoIndicatorTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "TaxMemoIndicator", True))
        Me.TaxMemoIndicatorTextBox.Location = New System.Drawing.Point(570, 264)
        Me.TaxMemoIndicatorTextBox.Name = "TaxMemoIndicatorTextBox"
        Me.TaxMemoIndicatorTextBox.Size = New System.Drawing.Size(250, 20)
        Me.TaxMemoIndicatorTextBox.TabIndex = 41
        Me.lbStopCreditIndicator.Location = New System.Drawing.Point(432, 288)
        Me.lbStopCreditIndicator.Name = "lbStopCreditIndicator"
        Me.lbStopCreditIndicator.Values.Text = "StopCreditIndicator"
        Me.StopCreditIndicatorTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "StopCreditIndicator", True))
        Me.StopCreditIndicatorTextBox.Location = New System.Drawing.Point(570, 288)
        Me.StopCreditIndicatorTextBox.Name = "StopCreditIndicatorTextBox"
        Me.StopCreditIndicatorTextBox.Size = New System.Drawing.Size(250, 20)
        Me.StopCreditIndicatorTextBox.TabIndex = 42
        Me.lbStopDebitIndicator.Location = New System.Drawing.Point(432, 312)
        Me.lbStopDebitIndicator.Name = "lbStopDebitIndicator"
        Me.lbStopDebitIndicator.Values.Text = "StopDebitIndicator"
        Me.StopDebitIndicatorTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "StopDebitIndicator", True))
        Me.StopDebitIndicatorTextBox.Location = New System.Drawing.Point(570, 312)
        Me.StopDebitIndicatorTextBox.Name = "StopDebitIndicatorTextBox"
        Me.StopDebitIndicatorTextBox.Size = New System.Drawing.Size(250, 20)
        Me.StopDebitIndicatorTextBox.TabIndex = 43
        Me.lbStopCreditorTradeIndicator.Location = New System.Drawing.Point(432, 336)
        Me.lbStopCreditorTradeIndicator.Name = "lbStopCreditorTradeIndicator"
        Me.lbStopCreditorTradeIndicator.Values.Text = "StopCreditorTradeIndicator"
        Me.StopCreditorTradeIndicatorTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "StopCreditorTradeIndicator", True))
        Me.StopCreditorTradeIndicatorTextBox.Location = New System.Drawing.Point(570, 336)
        Me.StopCreditorTradeIndicatorTextBox.Name = "StopCreditorTradeIndicatorTextBox"
        Me.StopCreditorTradeIndicatorTextBox.Size = New System.Drawing.Size(250, 20)
        Me.StopCreditorTradeIndicatorTextBox.TabIndex = 44
        Me.lbStopProfitOrLossIndicator.Location = New System.Drawing.Point(432, 360)
        Me.lbStopProfitOrLossIndicator.Name = "lbStopProfitOrLossIndicator"
        Me.lbStopProfitOrLossIndicator.Values.Text = "StopProfitOrLossIndicator"
        Me.StopProfitOrLossIndicatorTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "StopProfitOrLossIndicator", True))
        Me.StopProfitOrLossIndicatorTextBox.Location = New System.Drawing.Point(570, 360)
        Me.StopProfitOrLossIndicatorTextBox.Name = "StopProfitOrLossIndicatorTextBox"
        Me.StopProfitOrLossIndicatorTextBox.Size = New System.Drawing.Size(250, 20)
        Me.StopProfitOrLossIndicatorTextBox.TabIndex = 45
        Me.lbStopBalanceSheetIndicator.Location = New System.Drawing.Point(432, 384)
        Me.lbStopBalanceSheetIndicator.Name = "lbStopBalanceSheetIndicator"
        Me.lbStopBalanceSheetIndicator.Values.Text = "StopBalanceSheetIndicator"
        Me.StopBalanceSheetIndicatorTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "StopBalanceSheetIndicator", True))
        Me.StopBalanceSheetIndicatorTextBox.Location = New System.Drawing.Point(570, 384)
        Me.StopBalanceSheetIndicatorTextBox.Name = "StopBalanceSheetIndicatorTextBox"
        Me.StopBalanceSheetIndicatorTextBox.Size = New System.Drawing.Size(250, 20)
        Me.StopBalanceSheetIndicatorTextBox.TabIndex = 46
        Me.lbStopMemoIndicator.Location = New System.Drawing.Point(432, 408)
        Me.lbStopMemoIndicator.Name = "lbStopMemoIndicator"
        Me.lbStopMemoIndicator.Values.Text = "StopMemoIndicator"
        Me.StopMemoIndicatorTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "StopMemoIndicator", True))
        Me.StopMemoIndicatorTextBox.Location = New System.Drawing.Point(570, 408)
        Me.StopMemoIndicatorTextBox.Name = "StopMemoIndicatorTextBox"
        Me.StopMemoIndicatorTextBox.Size = New System.Drawing.Size(250, 20)
        Me.StopMemoIndicatorTextBox.TabIndex = 47
        Me.lbIoTaxIndicator.Location = New System.Drawing.Point(432, 432)
        Me.lbIoTaxIndicator.Name = "lbIoTaxIndicator"
        Me.lbIoTaxIndicator.Values.Text = "IoTaxIndicator"
        Me.IoTaxIndicatorTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "IoTaxIndicator", True))
        Me.IoTaxIndicatorTextBox.Location = New System.Drawing.Point(570, 432)
        Me.IoTaxIndicatorTextBox.Name = "IoTaxIndicatorTextBox"
        Me.IoTaxIndicatorTextBox.Size = New System.Drawing.Size(250, 20)
        Me.IoTaxIndicatorTextBox.TabIndex = 48
        Me.lbOtherAmtBalOv.Location = New System.Drawing.Point(432, 456)
        Me.lbOtherAmtBalOv.Name = "lbOtherAmtBalOv"
        Me.lbOtherAmtBalOv.Values.Text = "OtherAmtBalOv"
        Me.OtherAmtBalOvTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "OtherAmtBalOv", True))
        Me.OtherAmtBalOvTextBox.Location = New System.Drawing.Point(570, 456)
        Me.OtherAmtBalOvTextBox.Name = "OtherAmtBalOvTextBox"
        Me.OtherAmtBalOvTextBox.Size = New System.Drawing.Size(250, 20)
        Me.OtherAmtBalOvTextBox.TabIndex = 49
        Me.lbDag.Location = New System.Drawing.Point(432, 480)
        Me.lbDag.Name = "lbDag"
        Me.lbDag.Values.Text = "Dag"
        Me.DagTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "Dag", True))
        Me.DagTextBox.Location = New System.Drawing.Point(570, 480)
        Me.DagTextBox.Name = "DagTextBox"
        Me.DagTextBox.Size = New System.Drawing.Size(250, 20)
        Me.DagTextBox.TabIndex = 50
        Me.lbReportDefinition.Location = New System.Drawing.Point(432, 504)
        Me.lbReportDefinition.Name = "lbReportDefinition"
        Me.lbReportDefinition.Values.Text = "ReportDefinition"
        Me.ReportDefinitionTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "ReportDefinition", True))
        Me.ReportDefinitionTextBox.Location = New System.Drawing.Point(570, 504)
        Me.ReportDefinitionTextBox.Name = "ReportDefinitionTextBox"
        Me.ReportDefinitionTextBox.Size = New System.Drawing.Size(250, 20)
        Me.ReportDefinitionTextBox.TabIndex = 51
        Me.lbDocNumPref1.Location = New System.Drawing.Point(432, 528)
        Me.lbDocNumPref1.Name = "lbDocNumPref1"
        Me.lbDocNumPref1.Values.Text = "DocNumPref1"
        Me.DocNumPref1TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "DocNumPref1", True))
        Me.DocNumPref1TextBox.Location = New System.Drawing.Point(570, 528)
        Me.DocNumPref1TextBox.Name = "DocNumPref1TextBox"
        Me.DocNumPref1TextBox.Size = New System.Drawing.Size(250, 20)
        Me.DocNumPref1TextBox.TabIndex = 52
        Me.lbRegex1.Location = New System.Drawing.Point(432, 552)
        Me.lbRegex1.Name = "lbRegex1"
        Me.lbRegex1.Values.Text = "Regex1"
        Me.Regex1TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "Regex1", True))
        Me.Regex1TextBox.Location = New System.Drawing.Point(570, 552)
        Me.Regex1TextBox.Name = "Regex1TextBox"
        Me.Regex1TextBox.Size = New System.Drawing.Size(250, 20)
        Me.Regex1TextBox.TabIndex = 53
        Me.lbSample1.Location = New System.Drawing.Point(432, 576)
        Me.lbSample1.Name = "lbSample1"
        Me.lbSample1.Values.Text = "Sample1"
        Me.Sample1TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "Sample1", True))
        Me.Sample1TextBox.Location = New System.Drawing.Point(570, 576)
        Me.Sample1TextBox.Name = "Sample1TextBox"
        Me.Sample1TextBox.Size = New System.Drawing.Size(250, 20)
        Me.Sample1TextBox.TabIndex = 54
        Me.lbDocNumPref2.Location = New System.Drawing.Point(432, 600)
        Me.lbDocNumPref2.Name = "lbDocNumPref2"
        Me.lbDocNumPref2.Values.Text = "DocNumPref2"
        Me.DocNumPref2TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "DocNumPref2", True))
        Me.DocNumPref2TextBox.Location = New System.Drawing.Point(570, 600)
        Me.DocNumPref2TextBox.Name = "DocNumPref2TextBox"
        Me.DocNumPref2TextBox.Size = New System.Drawing.Size(250, 20)
        Me.DocNumPref2TextBox.TabIndex = 55
        Me.lbRegex2.Location = New System.Drawing.Point(432, 624)
        Me.lbRegex2.Name = "lbRegex2"
        Me.lbRegex2.Values.Text = "Regex2"
        Me.Regex2TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "Regex2", True))
        Me.Regex2TextBox.Location = New System.Drawing.Point(570, 624)
        Me.Regex2TextBox.Name = "Regex2TextBox"
        Me.Regex2TextBox.Size = New System.Drawing.Size(250, 20)
        Me.Regex2TextBox.TabIndex = 56
        Me.lbSample2.Location = New System.Drawing.Point(432, 648)
        Me.lbSample2.Name = "lbSample2"
        Me.lbSample2.Values.Text = "Sample2"
        Me.Sample2TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "Sample2", True))
        Me.Sample2TextBox.Location = New System.Drawing.Point(570, 648)
        Me.Sample2TextBox.Name = "Sample2TextBox"
        Me.Sample2TextBox.Size = New System.Drawing.Size(250, 20)
        Me.Sample2TextBox.TabIndex = 57
        Me.lbDocNumPref3.Location = New System.Drawing.Point(432, 672)
        Me.lbDocNumPref3.Name = "lbDocNumPref3"
        Me.lbDocNumPref3.Values.Text = "DocNumPref3"
        Me.DocNumPref3TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "DocNumPref3", True))
        Me.DocNumPref3TextBox.Location = New System.Drawing.Point(570, 672)
        Me.DocNumPref3TextBox.Name = "DocNumPref3TextBox"
        Me.DocNumPref3TextBox.Size = New System.Drawing.Size(250, 20)
        Me.DocNumPref3TextBox.TabIndex = 58
        Me.lbRegex3.Location = New System.Drawing.Point(432, 696)
        Me.lbRegex3.Name = "lbRegex3"
        Me.lbRegex3.Values.Text = "Regex3"
        Me.Regex3TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "Regex3", True))
        Me.Regex3TextBox.Location = New System.Drawing.Point(570, 696)
        Me.Regex3TextBox.Name = "Regex3TextBox"
        Me.Regex3TextBox.Size = New System.Drawing.Size(250, 20)
        Me.Regex3TextBox.TabIndex = 59
        Me.lbSample3.Location = New System.Drawing.Point(432, 720)
        Me.lbSample3.Name = "lbSample3"
        Me.lbSample3.Values.Text = "Sample3"
        Me.Sample3TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JDBindingSource, "Sample3", True))
        Me.Sample3TextBox.Location = New System.Drawing.Point(570, 720)
        Me.Sample3TextBox.Name = "Sample3TextBox"
        Me.Sample3TextBox.Size = New System.Drawing.Size(250, 20)
        Me.Sample3TextBox.TabIndex = 60
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.DataSource = Me.JDBindingSource
        '
        'JDUI
        '
        Me.Name = "JDUI"
        CType(Me.WP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WP.ResumeLayout(False)
        Me.WP.PerformLayout()
        CType(Me.JDBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.key.ResumeLayout(False)
        Me.key.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents JDBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents key As System.Windows.Forms.Panel
    Friend WithEvents lbJournalType As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents JournalTypeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbLookup As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents LookupTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbJournalName As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents JournalNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbJournalPresetCode As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents JournalPresetCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbT0 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents T0TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbT1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents T1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbT2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents T2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbT3 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents T3TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbT4 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents T4TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbT5 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents T5TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbT6 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents T6TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbT7 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents T7TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbT8 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents T8TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbT9 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents T9TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbSuppressAgeing As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents SuppressAgeingTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbDescriptionPerLine As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents DescriptionPerLineTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbAllocationMarker As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AllocationMarkerTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbNextPeriodReversal As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents NextPeriodReversalTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbAutoReverse As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AutoReverseCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents lbDueDateEntry As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents DueDateEntryCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents lbUniqueReference As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents UniqueReferenceCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents lbCreateWithoutPause As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents CreateWithoutPauseTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbConversion As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents ConversionCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents lbAssetEntry As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AssetEntryCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents lbPettyCashJournal As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents PettyCashJournalCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents lbSuppressJournalEntry As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents SuppressJournalEntryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbSuppressJournalImport As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents SuppressJournalImportTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbSuppressAccountAllocation As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents SuppressAccountAllocationTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbSequenceCode As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents SequenceCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbTransactionSequenceNumber As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents TransactionSequenceNumberTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbInputDiscountAccount As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents InputDiscountAccountTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbOutputDiscountAccount As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents OutputDiscountAccountTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbDiscountTotalPercent As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents DiscountTotalPercentTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbDiscountTotalValue As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents DiscountTotalValueTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbAutoTaxIndicator As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AutoTaxIndicatorTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbTaxDebitIndicator As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents TaxDebitIndicatorTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbTaxCreditIndicator As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents TaxCreditIndicatorTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbTaxCreditorTradeIndicator As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents TaxCreditorTradeIndicatorTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbTaxProfitOrLossIndicator As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents TaxProfitOrLossIndicatorTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbTaxBalanceSheetIndicator As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents TaxBalanceSheetIndicatorTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbTaxMemoIndicator As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents TaxMemoIndicatorTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbStopCreditIndicator As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents StopCreditIndicatorTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbStopDebitIndicator As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents StopDebitIndicatorTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbStopCreditorTradeIndicator As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents StopCreditorTradeIndicatorTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbStopProfitOrLossIndicator As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents StopProfitOrLossIndicatorTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbStopBalanceSheetIndicator As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents StopBalanceSheetIndicatorTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbStopMemoIndicator As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents StopMemoIndicatorTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbIoTaxIndicator As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents IoTaxIndicatorTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbOtherAmtBalOv As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents OtherAmtBalOvTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbDag As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents DagTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbReportDefinition As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents ReportDefinitionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbDocNumPref1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents DocNumPref1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbRegex1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Regex1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbSample1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Sample1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbDocNumPref2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents DocNumPref2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbRegex2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Regex2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbSample2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Sample2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbDocNumPref3 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents DocNumPref3TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbRegex3 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Regex3TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbSample3 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Sample3TextBox As System.Windows.Forms.TextBox
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider

End Class
