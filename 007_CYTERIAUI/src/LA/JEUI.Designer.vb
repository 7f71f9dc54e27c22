Namespace LA
Partial Class JEUI
    Inherits velvatix.UI.UIPart

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.KryptonBorderEdge2 = New ComponentFactory.Krypton.Toolkit.KryptonBorderEdge()
        Me.AnalT9TextBox = New System.Windows.Forms.TextBox()
        Me.LinesBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.AnalT8TextBox = New System.Windows.Forms.TextBox()
        Me.AnalT7TextBox = New System.Windows.Forms.TextBox()
        Me.AnalT6TextBox = New System.Windows.Forms.TextBox()
        Me.AnalT5TextBox = New System.Windows.Forms.TextBox()
        Me.AnalT4TextBox = New System.Windows.Forms.TextBox()
        Me.AnalT3TextBox = New System.Windows.Forms.TextBox()
        Me.AnalT2TextBox = New System.Windows.Forms.TextBox()
        Me.AnalT1TextBox = New System.Windows.Forms.TextBox()
        Me.AnalT0TextBox = New System.Windows.Forms.TextBox()
        Me.ConvCodeTextBox = New System.Windows.Forms.TextBox()
        Me.ConvRateTextBox = New System.Windows.Forms.TextBox()
        Me.AmountTextBox = New System.Windows.Forms.TextBox()
        Me.OtherAmtTextBox = New System.Windows.Forms.TextBox()
        Me.AssetSubTextBox = New System.Windows.Forms.TextBox()
        Me.AssetCodeTextBox = New System.Windows.Forms.TextBox()
        Me.AccntCodeTextBox = New System.Windows.Forms.TextBox()
        Me.DescriptnTextBox = New System.Windows.Forms.TextBox()
        Me.Treference = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.TransDateTextBox = New System.Windows.Forms.TextBox()
        Me.PeriodTextBox = New System.Windows.Forms.TextBox()
        Me.TreferenceTextBox = New System.Windows.Forms.TextBox()
        Me.Period = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.TransDate = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.Descriptn = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.JrnalLineTextBox = New System.Windows.Forms.TextBox()
        Me.DueDateTextBox = New System.Windows.Forms.TextBox()
        Me.DueDate = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.JrnalLine = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.AssetSub = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.ConvRate = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.AssetInd = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.AssetIndTextBox = New System.Windows.Forms.TextBox()
        Me.Amount = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.OtherAmt = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.D_C = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.ConvCode = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel()
        Me.AnalT0 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel()
        Me.AnalT1 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel()
        Me.AnalT2 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel()
        Me.AnalT3 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel()
        Me.AnalT4 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel()
        Me.AnalT5 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel()
        Me.AnalT6 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel()
        Me.AnalT7 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel()
        Me.AnalT8 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel()
        Me.AnalT9 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel()
        Me.TdateLink = New velvatix.UI.CalendarLink()
        Me.DueDateLink = New velvatix.UI.CalendarLink()
        Me.DebitCreditTextBox = New System.Windows.Forms.TextBox()
        Me.AccntNameKLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.AssetNameKLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.WP = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.AccntCode = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel()
        Me.AssetCode = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel()
        Me.KryptonBorderEdge3 = New ComponentFactory.Krypton.Toolkit.KryptonBorderEdge()
        Me.T5Link = New QueryLink()
        Me.KryptonLabel6 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.T6Link = New QueryLink()
        Me.KryptonLabel7 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.T7Link = New QueryLink()
        Me.KryptonLabel8 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.T8Link = New QueryLink()
        Me.KryptonLabel9 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.T9Link = New QueryLink()
        Me.KryptonLabel10 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.readonly1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.JrnalType = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.JrnalSrceTextBox = New System.Windows.Forms.TextBox()
        Me.JrnalTypeTextBox = New System.Windows.Forms.TextBox()
        Me.JrnalSrce = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lbTarget = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.JrnalTypeLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lbPostingTarget = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.DebitTextBox = New System.Windows.Forms.TextBox()
        Me.JBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.OUnBalanceTextBox = New System.Windows.Forms.TextBox()
        Me.CreditTextBox = New System.Windows.Forms.TextBox()
        Me.ODebitTextBox = New System.Windows.Forms.TextBox()
        Me.OCreditTextBox = New System.Windows.Forms.TextBox()
        Me.UnBalanceTextBox = New System.Windows.Forms.TextBox()
        Me.Debit = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.Credit = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.UnBalance = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.DocNumPref3 = New System.Windows.Forms.TextBox()
        Me.DocNumPref2 = New System.Windows.Forms.TextBox()
        Me.DocNumPref1 = New System.Windows.Forms.TextBox()
        Me.DocPref3Label = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.DocPref2Label = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.DocPref1Label = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel5 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel4 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel3 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.CALink = New QueryLink()
        Me.ARLink = New QueryLink()
        Me.CNLink = New QueryLink()
        Me.T0Link = New QueryLink()
        Me.T1Link = New QueryLink()
        Me.T2Link = New QueryLink()
        Me.T3Link = New QueryLink()
        Me.T4Link = New QueryLink()
        Me.QueryLink1 = New QueryLink()
        Me.ConfirmPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.lnkDocumentLink = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel()
        Me.btnOK = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btnCancel = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.BindingSourceRefresh1 = New Csla.Windows.BindingSourceRefresh(Me.components)
        Me.ActionBar1 = New velvatix.UI.ActionBar()
        Dim Label3 As System.Windows.Forms.Label = New System.Windows.Forms.Label()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Part.Panel.SuspendLayout()
        Me.Part.SuspendLayout()
        CType(Me.LinesBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WP.SuspendLayout()
        CType(Me.readonly1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.readonly1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.JBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ConfirmPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ConfirmPanel.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Part.Panel
        '
        Me.Part.Panel.Controls.Add(Me.WP)
        Me.Part.Panel.Controls.Add(Me.ActionBar1)
        Me.Part.Panel.Controls.Add(Me.ConfirmPanel)
        '
        'Part
        '
        Me.Part.Size = New System.Drawing.Size(929, 701)
        Me.Part.ValuesPrimary.Description = ""
        Me.Part.ValuesPrimary.Heading = "Heading"
        Me.Part.ValuesPrimary.Image = Nothing
        Me.Part.ValuesPrimary.ImageTransparentColor = System.Drawing.Color.White
        Me.Part.ValuesSecondary.Description = ""
        Me.Part.ValuesSecondary.Heading = "Description"
        Me.Part.ValuesSecondary.Image = Nothing
        Me.btnFirst.Visible = False
        Me.btnPrevious.Visible = False
        Me.btnNext.Visible = False
        Me.btnLast.Visible = False
        Me.btnQuery.Visible = False
        '
        'Label3
        '
        Label3.AutoSize = True
        Label3.Location = New System.Drawing.Point(403, 0)
        Label3.Name = "Label3"
        Label3.Size = New System.Drawing.Size(47, 13)
        Label3.TabIndex = 10
        Label3.Text = "Anal T5:"
        Label3.Visible = False
        '
        'KryptonBorderEdge2
        '
        Me.KryptonBorderEdge2.Location = New System.Drawing.Point(23, 438)
        Me.KryptonBorderEdge2.Name = "KryptonBorderEdge2"
        Me.KryptonBorderEdge2.Size = New System.Drawing.Size(863, 1)
        Me.KryptonBorderEdge2.StateCommon.Color2 = System.Drawing.Color.White
        Me.KryptonBorderEdge2.StateCommon.ColorAngle = 45.0!
        Me.KryptonBorderEdge2.StateCommon.ColorStyle = CType(12, ComponentFactory.Krypton.Toolkit.PaletteColorStyle)
        Me.KryptonBorderEdge2.TabIndex = 0
        Me.KryptonBorderEdge2.TabStop = False
        Me.KryptonBorderEdge2.Text = "KryptonBorderEdge1"
        '
        'AnalT9TextBox
        '
        Me.AnalT9TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LinesBindingSource, "AnalT9", True))
        Me.AnalT9TextBox.Location = New System.Drawing.Point(704, 561)
        Me.AnalT9TextBox.MaxLength = 15
        Me.AnalT9TextBox.Name = "AnalT9TextBox"
        Me.AnalT9TextBox.Size = New System.Drawing.Size(115, 20)
        Me.AnalT9TextBox.TabIndex = 28
        Me.AnalT9TextBox.Visible = False
        '
        'LinesBindingSource
        '
        Me.LinesBindingSource.AllowNew = True
        Me.LinesBindingSource.DataSource = GetType(CYTERIA.BO.LA.JLines)
        Me.BindingSourceRefresh1.SetReadValuesOnChange(Me.LinesBindingSource, True)
        '
        'AnalT8TextBox
        '
        Me.AnalT8TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LinesBindingSource, "AnalT8", True))
        Me.AnalT8TextBox.Location = New System.Drawing.Point(704, 532)
        Me.AnalT8TextBox.MaxLength = 15
        Me.AnalT8TextBox.Name = "AnalT8TextBox"
        Me.AnalT8TextBox.Size = New System.Drawing.Size(115, 20)
        Me.AnalT8TextBox.TabIndex = 27
        Me.AnalT8TextBox.Visible = False
        '
        'AnalT7TextBox
        '
        Me.AnalT7TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LinesBindingSource, "AnalT7", True))
        Me.AnalT7TextBox.Location = New System.Drawing.Point(704, 503)
        Me.AnalT7TextBox.MaxLength = 15
        Me.AnalT7TextBox.Name = "AnalT7TextBox"
        Me.AnalT7TextBox.Size = New System.Drawing.Size(115, 20)
        Me.AnalT7TextBox.TabIndex = 26
        Me.AnalT7TextBox.Visible = False
        '
        'AnalT6TextBox
        '
        Me.AnalT6TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LinesBindingSource, "AnalT6", True))
        Me.AnalT6TextBox.Location = New System.Drawing.Point(704, 474)
        Me.AnalT6TextBox.MaxLength = 15
        Me.AnalT6TextBox.Name = "AnalT6TextBox"
        Me.AnalT6TextBox.Size = New System.Drawing.Size(115, 20)
        Me.AnalT6TextBox.TabIndex = 25
        Me.AnalT6TextBox.Visible = False
        '
        'AnalT5TextBox
        '
        Me.AnalT5TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LinesBindingSource, "AnalT5", True))
        Me.AnalT5TextBox.Location = New System.Drawing.Point(704, 445)
        Me.AnalT5TextBox.MaxLength = 15
        Me.AnalT5TextBox.Name = "AnalT5TextBox"
        Me.AnalT5TextBox.Size = New System.Drawing.Size(115, 20)
        Me.AnalT5TextBox.TabIndex = 24
        Me.AnalT5TextBox.Visible = False
        '
        'AnalT4TextBox
        '
        Me.AnalT4TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LinesBindingSource, "AnalT4", True))
        Me.AnalT4TextBox.Location = New System.Drawing.Point(191, 561)
        Me.AnalT4TextBox.MaxLength = 15
        Me.AnalT4TextBox.Name = "AnalT4TextBox"
        Me.AnalT4TextBox.Size = New System.Drawing.Size(115, 20)
        Me.AnalT4TextBox.TabIndex = 23
        Me.AnalT4TextBox.Visible = False
        '
        'AnalT3TextBox
        '
        Me.AnalT3TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LinesBindingSource, "AnalT3", True))
        Me.AnalT3TextBox.Location = New System.Drawing.Point(191, 532)
        Me.AnalT3TextBox.MaxLength = 15
        Me.AnalT3TextBox.Name = "AnalT3TextBox"
        Me.AnalT3TextBox.Size = New System.Drawing.Size(115, 20)
        Me.AnalT3TextBox.TabIndex = 22
        Me.AnalT3TextBox.Visible = False
        '
        'AnalT2TextBox
        '
        Me.AnalT2TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LinesBindingSource, "AnalT2", True))
        Me.AnalT2TextBox.Location = New System.Drawing.Point(191, 503)
        Me.AnalT2TextBox.MaxLength = 15
        Me.AnalT2TextBox.Name = "AnalT2TextBox"
        Me.AnalT2TextBox.Size = New System.Drawing.Size(115, 20)
        Me.AnalT2TextBox.TabIndex = 21
        Me.AnalT2TextBox.Visible = False
        '
        'AnalT1TextBox
        '
        Me.AnalT1TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LinesBindingSource, "AnalT1", True))
        Me.AnalT1TextBox.Location = New System.Drawing.Point(191, 474)
        Me.AnalT1TextBox.MaxLength = 15
        Me.AnalT1TextBox.Name = "AnalT1TextBox"
        Me.AnalT1TextBox.Size = New System.Drawing.Size(115, 20)
        Me.AnalT1TextBox.TabIndex = 20
        Me.AnalT1TextBox.Visible = False
        '
        'AnalT0TextBox
        '
        Me.AnalT0TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LinesBindingSource, "AnalT0", True))
        Me.AnalT0TextBox.Location = New System.Drawing.Point(191, 445)
        Me.AnalT0TextBox.MaxLength = 15
        Me.AnalT0TextBox.Name = "AnalT0TextBox"
        Me.AnalT0TextBox.Size = New System.Drawing.Size(115, 20)
        Me.AnalT0TextBox.TabIndex = 19
        Me.AnalT0TextBox.Visible = False
        '
        'ConvCodeTextBox
        '
        Me.ConvCodeTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ConvCodeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LinesBindingSource, "ConvCode", True))
        Me.ConvCodeTextBox.Location = New System.Drawing.Point(191, 346)
        Me.ConvCodeTextBox.MaxLength = 3
        Me.ConvCodeTextBox.Name = "ConvCodeTextBox"
        Me.ConvCodeTextBox.Size = New System.Drawing.Size(143, 20)
        Me.ConvCodeTextBox.TabIndex = 14
        '
        'ConvRateTextBox
        '
        Me.ConvRateTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LinesBindingSource, "ConvRate", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation, "-", "#,###.#####;#,###.#####"))
        Me.ConvRateTextBox.Location = New System.Drawing.Point(700, 346)
        Me.ConvRateTextBox.MaxLength = 20
        Me.ConvRateTextBox.Name = "ConvRateTextBox"
        Me.ConvRateTextBox.Size = New System.Drawing.Size(172, 20)
        Me.ConvRateTextBox.TabIndex = 15
        Me.ConvRateTextBox.TabStop = False
        Me.ConvRateTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'AmountTextBox
        '
        Me.AmountTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LinesBindingSource, "Amount", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation, "-"))
        Me.AmountTextBox.Location = New System.Drawing.Point(191, 398)
        Me.AmountTextBox.MaxLength = 25
        Me.AmountTextBox.Name = "AmountTextBox"
        Me.AmountTextBox.Size = New System.Drawing.Size(143, 20)
        Me.AmountTextBox.TabIndex = 17
        Me.AmountTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'OtherAmtTextBox
        '
        Me.OtherAmtTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LinesBindingSource, "OtherAmt", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation, "-"))
        Me.OtherAmtTextBox.Location = New System.Drawing.Point(191, 372)
        Me.OtherAmtTextBox.MaxLength = 25
        Me.OtherAmtTextBox.Name = "OtherAmtTextBox"
        Me.OtherAmtTextBox.Size = New System.Drawing.Size(143, 20)
        Me.OtherAmtTextBox.TabIndex = 16
        Me.OtherAmtTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'AssetSubTextBox
        '
        Me.AssetSubTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LinesBindingSource, "AssetSub", True))
        Me.AssetSubTextBox.Location = New System.Drawing.Point(191, 316)
        Me.AssetSubTextBox.MaxLength = 5
        Me.AssetSubTextBox.Name = "AssetSubTextBox"
        Me.AssetSubTextBox.Size = New System.Drawing.Size(91, 20)
        Me.AssetSubTextBox.TabIndex = 12
        Me.AssetSubTextBox.Visible = False
        '
        'AssetCodeTextBox
        '
        Me.AssetCodeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LinesBindingSource, "AssetCode", True))
        Me.AssetCodeTextBox.Location = New System.Drawing.Point(191, 290)
        Me.AssetCodeTextBox.MaxLength = 10
        Me.AssetCodeTextBox.Name = "AssetCodeTextBox"
        Me.AssetCodeTextBox.Size = New System.Drawing.Size(143, 20)
        Me.AssetCodeTextBox.TabIndex = 11
        Me.AssetCodeTextBox.Visible = False
        '
        'AccntCodeTextBox
        '
        Me.AccntCodeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LinesBindingSource, "AccntCode", True))
        Me.AccntCodeTextBox.Location = New System.Drawing.Point(191, 261)
        Me.AccntCodeTextBox.MaxLength = 10
        Me.AccntCodeTextBox.Name = "AccntCodeTextBox"
        Me.AccntCodeTextBox.Size = New System.Drawing.Size(143, 20)
        Me.AccntCodeTextBox.TabIndex = 10
        '
        'DescriptnTextBox
        '
        Me.DescriptnTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LinesBindingSource, "Descriptn", True))
        Me.DescriptnTextBox.Location = New System.Drawing.Point(191, 210)
        Me.DescriptnTextBox.MaxLength = 100
        Me.DescriptnTextBox.Name = "DescriptnTextBox"
        Me.DescriptnTextBox.Size = New System.Drawing.Size(628, 20)
        Me.DescriptnTextBox.TabIndex = 9
        '
        'Treference
        '
        Me.Treference.Location = New System.Drawing.Point(23, 103)
        Me.Treference.Name = "Treference"
        Me.Treference.Size = New System.Drawing.Size(131, 20)
        Me.Treference.TabIndex = 3
        Me.Treference.TabStop = False
        Me.Treference.Text = "Transaction Reference"
        Me.Treference.Values.ExtraText = ""
        Me.Treference.Values.Image = Nothing
        Me.Treference.Values.Text = "Transaction Reference"
        '
        'TransDateTextBox
        '
        Me.TransDateTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LinesBindingSource, "TransDate", True))
        Me.TransDateTextBox.Location = New System.Drawing.Point(191, 155)
        Me.TransDateTextBox.MaxLength = 10
        Me.TransDateTextBox.Name = "TransDateTextBox"
        Me.TransDateTextBox.Size = New System.Drawing.Size(112, 20)
        Me.TransDateTextBox.TabIndex = 4
        '
        'PeriodTextBox
        '
        Me.PeriodTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LinesBindingSource, "Period", True))
        Me.PeriodTextBox.Location = New System.Drawing.Point(191, 126)
        Me.PeriodTextBox.MaxLength = 8
        Me.PeriodTextBox.Name = "PeriodTextBox"
        Me.PeriodTextBox.Size = New System.Drawing.Size(112, 20)
        Me.PeriodTextBox.TabIndex = 3
        '
        'TreferenceTextBox
        '
        Me.TreferenceTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LinesBindingSource, "Treference", True))
        Me.TreferenceTextBox.Location = New System.Drawing.Point(191, 100)
        Me.TreferenceTextBox.MaxLength = 10
        Me.TreferenceTextBox.Name = "TreferenceTextBox"
        Me.TreferenceTextBox.Size = New System.Drawing.Size(143, 20)
        Me.TreferenceTextBox.TabIndex = 1
        '
        'Period
        '
        Me.Period.Location = New System.Drawing.Point(23, 126)
        Me.Period.Name = "Period"
        Me.Period.Size = New System.Drawing.Size(46, 20)
        Me.Period.TabIndex = 3
        Me.Period.TabStop = False
        Me.Period.Text = "Period"
        Me.Period.Values.ExtraText = ""
        Me.Period.Values.Image = Nothing
        Me.Period.Values.Text = "Period"
        '
        'TransDate
        '
        Me.TransDate.Location = New System.Drawing.Point(23, 158)
        Me.TransDate.Name = "TransDate"
        Me.TransDate.Size = New System.Drawing.Size(102, 20)
        Me.TransDate.TabIndex = 3
        Me.TransDate.TabStop = False
        Me.TransDate.Text = "Transaction Date"
        Me.TransDate.Values.ExtraText = ""
        Me.TransDate.Values.Image = Nothing
        Me.TransDate.Values.Text = "Transaction Date"
        '
        'Descriptn
        '
        Me.Descriptn.Location = New System.Drawing.Point(23, 214)
        Me.Descriptn.Name = "Descriptn"
        Me.Descriptn.Size = New System.Drawing.Size(73, 20)
        Me.Descriptn.TabIndex = 3
        Me.Descriptn.TabStop = False
        Me.Descriptn.Text = "Description"
        Me.Descriptn.Values.ExtraText = ""
        Me.Descriptn.Values.Image = Nothing
        Me.Descriptn.Values.Text = "Description"
        '
        'JrnalLineTextBox
        '
        Me.JrnalLineTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LinesBindingSource, "JrnalLine", True))
        Me.JrnalLineTextBox.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.JrnalLineTextBox.Location = New System.Drawing.Point(704, 100)
        Me.JrnalLineTextBox.MaxLength = 20
        Me.JrnalLineTextBox.Name = "JrnalLineTextBox"
        Me.JrnalLineTextBox.ReadOnly = True
        Me.JrnalLineTextBox.Size = New System.Drawing.Size(112, 20)
        Me.JrnalLineTextBox.TabIndex = 2
        Me.JrnalLineTextBox.TabStop = False
        '
        'DueDateTextBox
        '
        Me.DueDateTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LinesBindingSource, "DueDate", True))
        Me.DueDateTextBox.Location = New System.Drawing.Point(191, 181)
        Me.DueDateTextBox.MaxLength = 10
        Me.DueDateTextBox.Name = "DueDateTextBox"
        Me.DueDateTextBox.Size = New System.Drawing.Size(112, 20)
        Me.DueDateTextBox.TabIndex = 5
        '
        'DueDate
        '
        Me.DueDate.Location = New System.Drawing.Point(24, 181)
        Me.DueDate.Name = "DueDate"
        Me.DueDate.Size = New System.Drawing.Size(62, 20)
        Me.DueDate.TabIndex = 3
        Me.DueDate.TabStop = False
        Me.DueDate.Text = "Due Date"
        Me.DueDate.Values.ExtraText = ""
        Me.DueDate.Values.Image = Nothing
        Me.DueDate.Values.Text = "Due Date"
        '
        'JrnalLine
        '
        Me.JrnalLine.Location = New System.Drawing.Point(459, 99)
        Me.JrnalLine.Name = "JrnalLine"
        Me.JrnalLine.Size = New System.Drawing.Size(81, 20)
        Me.JrnalLine.TabIndex = 3
        Me.JrnalLine.TabStop = False
        Me.JrnalLine.Text = "Line Number"
        Me.JrnalLine.Values.ExtraText = ""
        Me.JrnalLine.Values.Image = Nothing
        Me.JrnalLine.Values.Text = "Line Number"
        '
        'AssetSub
        '
        Me.AssetSub.Location = New System.Drawing.Point(24, 316)
        Me.AssetSub.Name = "AssetSub"
        Me.AssetSub.Size = New System.Drawing.Size(63, 20)
        Me.AssetSub.TabIndex = 3
        Me.AssetSub.TabStop = False
        Me.AssetSub.Text = "Sub Code"
        Me.AssetSub.Values.ExtraText = ""
        Me.AssetSub.Values.Image = Nothing
        Me.AssetSub.Values.Text = "Sub Code"
        Me.AssetSub.Visible = False
        '
        'ConvRate
        '
        Me.ConvRate.Location = New System.Drawing.Point(476, 343)
        Me.ConvRate.Name = "ConvRate"
        Me.ConvRate.Size = New System.Drawing.Size(99, 20)
        Me.ConvRate.TabIndex = 3
        Me.ConvRate.TabStop = False
        Me.ConvRate.Text = "Conversion Rate"
        Me.ConvRate.Values.ExtraText = ""
        Me.ConvRate.Values.Image = Nothing
        Me.ConvRate.Values.Text = "Conversion Rate"
        '
        'AssetInd
        '
        Me.AssetInd.Location = New System.Drawing.Point(510, 313)
        Me.AssetInd.Name = "AssetInd"
        Me.AssetInd.Size = New System.Drawing.Size(131, 20)
        Me.AssetInd.TabIndex = 3
        Me.AssetInd.TabStop = False
        Me.AssetInd.Text = "Asset Indicator"
        Me.AssetInd.Values.ExtraText = "/I/V/D"
        Me.AssetInd.Values.Image = Nothing
        Me.AssetInd.Values.Text = "Asset Indicator"
        Me.AssetInd.Visible = False
        '
        'AssetIndTextBox
        '
        Me.AssetIndTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.AssetIndTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LinesBindingSource, "AssetInd", True))
        Me.AssetIndTextBox.Location = New System.Drawing.Point(704, 316)
        Me.AssetIndTextBox.MaxLength = 1
        Me.AssetIndTextBox.Name = "AssetIndTextBox"
        Me.AssetIndTextBox.Size = New System.Drawing.Size(27, 20)
        Me.AssetIndTextBox.TabIndex = 13
        Me.AssetIndTextBox.Visible = False
        '
        'Amount
        '
        Me.Amount.Location = New System.Drawing.Point(23, 401)
        Me.Amount.Name = "Amount"
        Me.Amount.Size = New System.Drawing.Size(55, 20)
        Me.Amount.TabIndex = 3
        Me.Amount.TabStop = False
        Me.Amount.Text = "Amount"
        Me.Amount.Values.ExtraText = ""
        Me.Amount.Values.Image = Nothing
        Me.Amount.Values.Text = "Amount"
        '
        'OtherAmt
        '
        Me.OtherAmt.Location = New System.Drawing.Point(23, 375)
        Me.OtherAmt.Name = "OtherAmt"
        Me.OtherAmt.Size = New System.Drawing.Size(89, 20)
        Me.OtherAmt.TabIndex = 3
        Me.OtherAmt.TabStop = False
        Me.OtherAmt.Text = "Other Amount"
        Me.OtherAmt.Values.ExtraText = ""
        Me.OtherAmt.Values.Image = Nothing
        Me.OtherAmt.Values.Text = "Other Amount"
        '
        'D_C
        '
        Me.D_C.Location = New System.Drawing.Point(476, 398)
        Me.D_C.Name = "D_C"
        Me.D_C.Size = New System.Drawing.Size(78, 20)
        Me.D_C.TabIndex = 3
        Me.D_C.TabStop = False
        Me.D_C.Text = "Debit/Credit"
        Me.D_C.Values.ExtraText = ""
        Me.D_C.Values.Image = Nothing
        Me.D_C.Values.Text = "Debit/Credit"
        '
        'ConvCode
        '
        Me.ConvCode.Location = New System.Drawing.Point(23, 349)
        Me.ConvCode.Name = "ConvCode"
        Me.ConvCode.Size = New System.Drawing.Size(104, 20)
        Me.ConvCode.TabIndex = 32
        Me.ConvCode.TabStop = False
        Me.ConvCode.Text = "Conversion Code"
        Me.ConvCode.Values.ExtraText = ""
        Me.ConvCode.Values.Image = Nothing
        Me.ConvCode.Values.Text = "Conversion Code"
        '
        'AnalT0
        '
        Me.AnalT0.Location = New System.Drawing.Point(23, 448)
        Me.AnalT0.Name = "AnalT0"
        Me.AnalT0.Size = New System.Drawing.Size(24, 20)
        Me.AnalT0.TabIndex = 29
        Me.AnalT0.TabStop = False
        Me.AnalT0.Text = "T0"
        Me.AnalT0.UseMnemonic = False
        Me.AnalT0.Values.ExtraText = ""
        Me.AnalT0.Values.Image = Nothing
        Me.AnalT0.Values.Text = "T0"
        Me.AnalT0.Visible = False
        '
        'AnalT1
        '
        Me.AnalT1.Location = New System.Drawing.Point(23, 477)
        Me.AnalT1.Name = "AnalT1"
        Me.AnalT1.Size = New System.Drawing.Size(24, 20)
        Me.AnalT1.TabIndex = 29
        Me.AnalT1.TabStop = False
        Me.AnalT1.Text = "T1"
        Me.AnalT1.UseMnemonic = False
        Me.AnalT1.Values.ExtraText = ""
        Me.AnalT1.Values.Image = Nothing
        Me.AnalT1.Values.Text = "T1"
        Me.AnalT1.Visible = False
        '
        'AnalT2
        '
        Me.AnalT2.Location = New System.Drawing.Point(23, 506)
        Me.AnalT2.Name = "AnalT2"
        Me.AnalT2.Size = New System.Drawing.Size(24, 20)
        Me.AnalT2.TabIndex = 29
        Me.AnalT2.TabStop = False
        Me.AnalT2.Text = "T2"
        Me.AnalT2.UseMnemonic = False
        Me.AnalT2.Values.ExtraText = ""
        Me.AnalT2.Values.Image = Nothing
        Me.AnalT2.Values.Text = "T2"
        Me.AnalT2.Visible = False
        '
        'AnalT3
        '
        Me.AnalT3.Location = New System.Drawing.Point(23, 535)
        Me.AnalT3.Name = "AnalT3"
        Me.AnalT3.Size = New System.Drawing.Size(24, 20)
        Me.AnalT3.TabIndex = 29
        Me.AnalT3.TabStop = False
        Me.AnalT3.Text = "T3"
        Me.AnalT3.UseMnemonic = False
        Me.AnalT3.Values.ExtraText = ""
        Me.AnalT3.Values.Image = Nothing
        Me.AnalT3.Values.Text = "T3"
        Me.AnalT3.Visible = False
        '
        'AnalT4
        '
        Me.AnalT4.Location = New System.Drawing.Point(23, 564)
        Me.AnalT4.Name = "AnalT4"
        Me.AnalT4.Size = New System.Drawing.Size(24, 20)
        Me.AnalT4.TabIndex = 29
        Me.AnalT4.TabStop = False
        Me.AnalT4.Text = "T4"
        Me.AnalT4.UseMnemonic = False
        Me.AnalT4.Values.ExtraText = ""
        Me.AnalT4.Values.Image = Nothing
        Me.AnalT4.Values.Text = "T4"
        Me.AnalT4.Visible = False
        '
        'AnalT5
        '
        Me.AnalT5.Location = New System.Drawing.Point(533, 448)
        Me.AnalT5.Name = "AnalT5"
        Me.AnalT5.Size = New System.Drawing.Size(24, 20)
        Me.AnalT5.TabIndex = 29
        Me.AnalT5.TabStop = False
        Me.AnalT5.Text = "T5"
        Me.AnalT5.UseMnemonic = False
        Me.AnalT5.Values.ExtraText = ""
        Me.AnalT5.Values.Image = Nothing
        Me.AnalT5.Values.Text = "T5"
        Me.AnalT5.Visible = False
        '
        'AnalT6
        '
        Me.AnalT6.Location = New System.Drawing.Point(533, 477)
        Me.AnalT6.Name = "AnalT6"
        Me.AnalT6.Size = New System.Drawing.Size(24, 20)
        Me.AnalT6.TabIndex = 29
        Me.AnalT6.TabStop = False
        Me.AnalT6.Text = "T6"
        Me.AnalT6.UseMnemonic = False
        Me.AnalT6.Values.ExtraText = ""
        Me.AnalT6.Values.Image = Nothing
        Me.AnalT6.Values.Text = "T6"
        Me.AnalT6.Visible = False
        '
        'AnalT7
        '
        Me.AnalT7.Location = New System.Drawing.Point(533, 506)
        Me.AnalT7.Name = "AnalT7"
        Me.AnalT7.Size = New System.Drawing.Size(24, 20)
        Me.AnalT7.TabIndex = 29
        Me.AnalT7.TabStop = False
        Me.AnalT7.Text = "T7"
        Me.AnalT7.UseMnemonic = False
        Me.AnalT7.Values.ExtraText = ""
        Me.AnalT7.Values.Image = Nothing
        Me.AnalT7.Values.Text = "T7"
        Me.AnalT7.Visible = False
        '
        'AnalT8
        '
        Me.AnalT8.Location = New System.Drawing.Point(533, 535)
        Me.AnalT8.Name = "AnalT8"
        Me.AnalT8.Size = New System.Drawing.Size(24, 20)
        Me.AnalT8.TabIndex = 29
        Me.AnalT8.TabStop = False
        Me.AnalT8.Text = "T8"
        Me.AnalT8.UseMnemonic = False
        Me.AnalT8.Values.ExtraText = ""
        Me.AnalT8.Values.Image = Nothing
        Me.AnalT8.Values.Text = "T8"
        Me.AnalT8.Visible = False
        '
        'AnalT9
        '
        Me.AnalT9.Location = New System.Drawing.Point(533, 564)
        Me.AnalT9.Name = "AnalT9"
        Me.AnalT9.Size = New System.Drawing.Size(24, 20)
        Me.AnalT9.TabIndex = 29
        Me.AnalT9.TabStop = False
        Me.AnalT9.Text = "T9"
        Me.AnalT9.UseMnemonic = False
        Me.AnalT9.Values.ExtraText = ""
        Me.AnalT9.Values.Image = Nothing
        Me.AnalT9.Values.Text = "T9"
        Me.AnalT9.Visible = False
        '
        'TdateLink
        '
        Me.TdateLink.BackColor = System.Drawing.Color.Transparent
        Me.TdateLink.DateTextBox = Me.TransDateTextBox
        Me.TdateLink.LinkLabel = Me.TransDate
        Me.TdateLink.Location = New System.Drawing.Point(304, 156)
        Me.TdateLink.Margin = New System.Windows.Forms.Padding(4)
        Me.TdateLink.Name = "TdateLink"
        Me.TdateLink.Size = New System.Drawing.Size(22, 22)
        Me.TdateLink.TabIndex = 30
        Me.TdateLink.TabStop = False
        '
        'DueDateLink
        '
        Me.DueDateLink.BackColor = System.Drawing.Color.Transparent
        Me.DueDateLink.DateTextBox = Me.DueDateTextBox
        Me.DueDateLink.LinkLabel = Me.DueDate
        Me.DueDateLink.Location = New System.Drawing.Point(304, 181)
        Me.DueDateLink.Margin = New System.Windows.Forms.Padding(4)
        Me.DueDateLink.Name = "DueDateLink"
        Me.DueDateLink.Size = New System.Drawing.Size(22, 22)
        Me.DueDateLink.TabIndex = 31
        Me.DueDateLink.TabStop = False
        '
        'DebitCreditTextBox
        '
        Me.DebitCreditTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.DebitCreditTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LinesBindingSource, "D_C", True))
        Me.DebitCreditTextBox.Location = New System.Drawing.Point(704, 398)
        Me.DebitCreditTextBox.MaxLength = 1
        Me.DebitCreditTextBox.Name = "DebitCreditTextBox"
        Me.DebitCreditTextBox.Size = New System.Drawing.Size(27, 20)
        Me.DebitCreditTextBox.TabIndex = 18
        '
        'AccntNameKLabel
        '
        Me.AccntNameKLabel.Location = New System.Drawing.Point(368, 264)
        Me.AccntNameKLabel.Name = "AccntNameKLabel"
        Me.AccntNameKLabel.Size = New System.Drawing.Size(16, 20)
        Me.AccntNameKLabel.TabIndex = 33
        Me.AccntNameKLabel.Text = "_"
        Me.AccntNameKLabel.Values.ExtraText = ""
        Me.AccntNameKLabel.Values.Image = Nothing
        Me.AccntNameKLabel.Values.Text = "_"
        '
        'AssetNameKLabel
        '
        Me.AssetNameKLabel.Location = New System.Drawing.Point(368, 293)
        Me.AssetNameKLabel.Name = "AssetNameKLabel"
        Me.AssetNameKLabel.Size = New System.Drawing.Size(16, 20)
        Me.AssetNameKLabel.TabIndex = 34
        Me.AssetNameKLabel.Text = "_"
        Me.AssetNameKLabel.Values.ExtraText = ""
        Me.AssetNameKLabel.Values.Image = Nothing
        Me.AssetNameKLabel.Values.Text = "_"
        '
        'WP
        '
        Me.WP.AutoScroll = True
        Me.WP.Controls.Add(Me.AccntCode)
        Me.WP.Controls.Add(Me.AssetCode)
        Me.WP.Controls.Add(Me.KryptonBorderEdge3)
        Me.WP.Controls.Add(Me.T5Link)
        Me.WP.Controls.Add(Me.T6Link)
        Me.WP.Controls.Add(Me.AnalT9TextBox)
        Me.WP.Controls.Add(Me.T7Link)
        Me.WP.Controls.Add(Me.KryptonBorderEdge2)
        Me.WP.Controls.Add(Me.T8Link)
        Me.WP.Controls.Add(Me.AnalT8TextBox)
        Me.WP.Controls.Add(Me.T9Link)
        Me.WP.Controls.Add(Me.readonly1)
        Me.WP.Controls.Add(Me.AnalT7TextBox)
        Me.WP.Controls.Add(Me.AnalT6TextBox)
        Me.WP.Controls.Add(Me.AnalT5TextBox)
        Me.WP.Controls.Add(Me.Treference)
        Me.WP.Controls.Add(Me.DocNumPref3)
        Me.WP.Controls.Add(Me.DocNumPref2)
        Me.WP.Controls.Add(Me.DocNumPref1)
        Me.WP.Controls.Add(Me.ConvRateTextBox)
        Me.WP.Controls.Add(Me.TreferenceTextBox)
        Me.WP.Controls.Add(Me.JrnalLineTextBox)
        Me.WP.Controls.Add(Me.DueDateTextBox)
        Me.WP.Controls.Add(Me.Period)
        Me.WP.Controls.Add(Me.AnalT5)
        Me.WP.Controls.Add(Me.AnalT6)
        Me.WP.Controls.Add(Me.AssetIndTextBox)
        Me.WP.Controls.Add(Me.AnalT7)
        Me.WP.Controls.Add(Me.AnalT4TextBox)
        Me.WP.Controls.Add(Me.AnalT8)
        Me.WP.Controls.Add(Me.DueDate)
        Me.WP.Controls.Add(Me.AnalT9)
        Me.WP.Controls.Add(Me.DocPref3Label)
        Me.WP.Controls.Add(Me.DescriptnTextBox)
        Me.WP.Controls.Add(Me.DocPref2Label)
        Me.WP.Controls.Add(Me.JrnalLine)
        Me.WP.Controls.Add(Me.DocPref1Label)
        Me.WP.Controls.Add(Me.DueDateLink)
        Me.WP.Controls.Add(Me.ConvRate)
        Me.WP.Controls.Add(Me.KryptonLabel10)
        Me.WP.Controls.Add(Me.KryptonLabel5)
        Me.WP.Controls.Add(Me.KryptonLabel9)
        Me.WP.Controls.Add(Me.KryptonLabel4)
        Me.WP.Controls.Add(Me.KryptonLabel8)
        Me.WP.Controls.Add(Me.KryptonLabel2)
        Me.WP.Controls.Add(Me.KryptonLabel7)
        Me.WP.Controls.Add(Me.KryptonLabel3)
        Me.WP.Controls.Add(Me.KryptonLabel6)
        Me.WP.Controls.Add(Me.KryptonLabel1)
        Me.WP.Controls.Add(Me.AssetNameKLabel)
        Me.WP.Controls.Add(Me.AccntNameKLabel)
        Me.WP.Controls.Add(Me.PeriodTextBox)
        Me.WP.Controls.Add(Me.AssetInd)
        Me.WP.Controls.Add(Me.TransDate)
        Me.WP.Controls.Add(Me.Descriptn)
        Me.WP.Controls.Add(Me.D_C)
        Me.WP.Controls.Add(Me.AnalT3TextBox)
        Me.WP.Controls.Add(Me.TransDateTextBox)
        Me.WP.Controls.Add(Me.DebitCreditTextBox)
        Me.WP.Controls.Add(Me.AnalT2TextBox)
        Me.WP.Controls.Add(Me.AccntCodeTextBox)
        Me.WP.Controls.Add(Me.AnalT1TextBox)
        Me.WP.Controls.Add(Me.CALink)
        Me.WP.Controls.Add(Me.AssetCodeTextBox)
        Me.WP.Controls.Add(Me.ARLink)
        Me.WP.Controls.Add(Me.CNLink)
        Me.WP.Controls.Add(Me.AnalT0TextBox)
        Me.WP.Controls.Add(Me.T0Link)
        Me.WP.Controls.Add(Me.AssetSub)
        Me.WP.Controls.Add(Me.T1Link)
        Me.WP.Controls.Add(Me.AssetSubTextBox)
        Me.WP.Controls.Add(Me.T2Link)
        Me.WP.Controls.Add(Me.ConvCodeTextBox)
        Me.WP.Controls.Add(Me.T3Link)
        Me.WP.Controls.Add(Me.OtherAmtTextBox)
        Me.WP.Controls.Add(Me.T4Link)
        Me.WP.Controls.Add(Me.AmountTextBox)
        Me.WP.Controls.Add(Me.Amount)
        Me.WP.Controls.Add(Me.ConvCode)
        Me.WP.Controls.Add(Me.OtherAmt)
        Me.WP.Controls.Add(Me.AnalT4)
        Me.WP.Controls.Add(Me.AnalT3)
        Me.WP.Controls.Add(Me.AnalT2)
        Me.WP.Controls.Add(Me.AnalT1)
        Me.WP.Controls.Add(Me.AnalT0)
        Me.WP.Controls.Add(Me.QueryLink1)
        Me.WP.Controls.Add(Me.TdateLink)
        Me.WP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WP.Location = New System.Drawing.Point(0, 25)
        Me.WP.Name = "WP"
        Me.WP.PanelBackStyle = CType(16, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.WP.Size = New System.Drawing.Size(927, 619)
        Me.WP.TabIndex = 1
        '
        'AccntCode
        '
        Me.AccntCode.Location = New System.Drawing.Point(24, 264)
        Me.AccntCode.Name = "AccntCode"
        Me.AccntCode.Size = New System.Drawing.Size(87, 20)
        Me.AccntCode.TabIndex = 36
        Me.AccntCode.Text = "Account Code"
        Me.AccntCode.Values.ExtraText = ""
        Me.AccntCode.Values.Image = Nothing
        Me.AccntCode.Values.Text = "Account Code"
        '
        'AssetCode
        '
        Me.AssetCode.Location = New System.Drawing.Point(23, 293)
        Me.AssetCode.Name = "AssetCode"
        Me.AssetCode.Size = New System.Drawing.Size(72, 20)
        Me.AssetCode.TabIndex = 36
        Me.AssetCode.Text = "Asset Code"
        Me.AssetCode.Values.ExtraText = ""
        Me.AssetCode.Values.Image = Nothing
        Me.AssetCode.Values.Text = "Asset Code"
        '
        'KryptonBorderEdge3
        '
        Me.KryptonBorderEdge3.Location = New System.Drawing.Point(19, 254)
        Me.KryptonBorderEdge3.Name = "KryptonBorderEdge3"
        Me.KryptonBorderEdge3.Size = New System.Drawing.Size(863, 1)
        Me.KryptonBorderEdge3.StateCommon.Color2 = System.Drawing.Color.White
        Me.KryptonBorderEdge3.StateCommon.ColorAngle = 45.0!
        Me.KryptonBorderEdge3.StateCommon.ColorStyle = CType(12, ComponentFactory.Krypton.Toolkit.PaletteColorStyle)
        Me.KryptonBorderEdge3.TabIndex = 35
        Me.KryptonBorderEdge3.TabStop = False
        Me.KryptonBorderEdge3.Text = "KryptonBorderEdge1"
        '
        'T5Link
        '
        Me.T5Link.BackColor = System.Drawing.Color.Transparent
        Me.T5Link.DescriptionLabel = Me.KryptonLabel6
        Me.T5Link.LinkLabel = Me.AnalT5
        Me.T5Link.LinkSourceCode = "T5"
        Me.T5Link.LinkTextBox = Me.AnalT5TextBox
        Me.T5Link.Location = New System.Drawing.Point(824, 445)
        Me.T5Link.Margin = New System.Windows.Forms.Padding(4)
        Me.T5Link.Name = "T5Link"
        Me.T5Link.Prompt = "Select Analysis Code"
        Me.T5Link.Size = New System.Drawing.Size(24, 21)
        Me.T5Link.TabIndex = 28
        Me.T5Link.TabStop = False
        Me.T5Link.Visible = False
        '
        'KryptonLabel6
        '
        Me.KryptonLabel6.Location = New System.Drawing.Point(853, 448)
        Me.KryptonLabel6.Name = "KryptonLabel6"
        Me.KryptonLabel6.Size = New System.Drawing.Size(19, 20)
        Me.KryptonLabel6.TabIndex = 34
        Me.KryptonLabel6.Text = "..."
        Me.KryptonLabel6.Values.ExtraText = ""
        Me.KryptonLabel6.Values.Image = Nothing
        Me.KryptonLabel6.Values.Text = "..."
        Me.KryptonLabel6.Visible = False
        '
        'T6Link
        '
        Me.T6Link.BackColor = System.Drawing.Color.Transparent
        Me.T6Link.DescriptionLabel = Me.KryptonLabel7
        Me.T6Link.LinkLabel = Me.AnalT6
        Me.T6Link.LinkSourceCode = "T6"
        Me.T6Link.LinkTextBox = Me.AnalT6TextBox
        Me.T6Link.Location = New System.Drawing.Point(824, 474)
        Me.T6Link.Margin = New System.Windows.Forms.Padding(4)
        Me.T6Link.Name = "T6Link"
        Me.T6Link.Prompt = "Select Analysis Code"
        Me.T6Link.Size = New System.Drawing.Size(23, 21)
        Me.T6Link.TabIndex = 28
        Me.T6Link.TabStop = False
        Me.T6Link.Visible = False
        '
        'KryptonLabel7
        '
        Me.KryptonLabel7.Location = New System.Drawing.Point(853, 478)
        Me.KryptonLabel7.Name = "KryptonLabel7"
        Me.KryptonLabel7.Size = New System.Drawing.Size(19, 20)
        Me.KryptonLabel7.TabIndex = 34
        Me.KryptonLabel7.Text = "..."
        Me.KryptonLabel7.Values.ExtraText = ""
        Me.KryptonLabel7.Values.Image = Nothing
        Me.KryptonLabel7.Values.Text = "..."
        Me.KryptonLabel7.Visible = False
        '
        'T7Link
        '
        Me.T7Link.BackColor = System.Drawing.Color.Transparent
        Me.T7Link.DescriptionLabel = Me.KryptonLabel8
        Me.T7Link.LinkLabel = Me.AnalT7
        Me.T7Link.LinkSourceCode = "T7"
        Me.T7Link.LinkTextBox = Me.AnalT7TextBox
        Me.T7Link.Location = New System.Drawing.Point(824, 503)
        Me.T7Link.Margin = New System.Windows.Forms.Padding(4)
        Me.T7Link.Name = "T7Link"
        Me.T7Link.Prompt = "Select Analysis Code"
        Me.T7Link.Size = New System.Drawing.Size(24, 20)
        Me.T7Link.TabIndex = 28
        Me.T7Link.TabStop = False
        Me.T7Link.Visible = False
        '
        'KryptonLabel8
        '
        Me.KryptonLabel8.Location = New System.Drawing.Point(853, 506)
        Me.KryptonLabel8.Name = "KryptonLabel8"
        Me.KryptonLabel8.Size = New System.Drawing.Size(19, 20)
        Me.KryptonLabel8.TabIndex = 34
        Me.KryptonLabel8.Text = "..."
        Me.KryptonLabel8.Values.ExtraText = ""
        Me.KryptonLabel8.Values.Image = Nothing
        Me.KryptonLabel8.Values.Text = "..."
        Me.KryptonLabel8.Visible = False
        '
        'T8Link
        '
        Me.T8Link.BackColor = System.Drawing.Color.Transparent
        Me.T8Link.DescriptionLabel = Me.KryptonLabel9
        Me.T8Link.LinkLabel = Me.AnalT8
        Me.T8Link.LinkSourceCode = "T8"
        Me.T8Link.LinkTextBox = Me.AnalT8TextBox
        Me.T8Link.Location = New System.Drawing.Point(824, 532)
        Me.T8Link.Margin = New System.Windows.Forms.Padding(4)
        Me.T8Link.Name = "T8Link"
        Me.T8Link.Prompt = "Select Analysis Code"
        Me.T8Link.Size = New System.Drawing.Size(27, 23)
        Me.T8Link.TabIndex = 28
        Me.T8Link.TabStop = False
        Me.T8Link.Visible = False
        '
        'KryptonLabel9
        '
        Me.KryptonLabel9.Location = New System.Drawing.Point(853, 536)
        Me.KryptonLabel9.Name = "KryptonLabel9"
        Me.KryptonLabel9.Size = New System.Drawing.Size(19, 20)
        Me.KryptonLabel9.TabIndex = 34
        Me.KryptonLabel9.Text = "..."
        Me.KryptonLabel9.Values.ExtraText = ""
        Me.KryptonLabel9.Values.Image = Nothing
        Me.KryptonLabel9.Values.Text = "..."
        Me.KryptonLabel9.Visible = False
        '
        'T9Link
        '
        Me.T9Link.BackColor = System.Drawing.Color.Transparent
        Me.T9Link.DescriptionLabel = Me.KryptonLabel10
        Me.T9Link.LinkLabel = Me.AnalT9
        Me.T9Link.LinkSourceCode = "T9"
        Me.T9Link.LinkTextBox = Me.AnalT9TextBox
        Me.T9Link.Location = New System.Drawing.Point(824, 561)
        Me.T9Link.Margin = New System.Windows.Forms.Padding(4)
        Me.T9Link.Name = "T9Link"
        Me.T9Link.Prompt = "Select Analysis Code"
        Me.T9Link.Size = New System.Drawing.Size(31, 20)
        Me.T9Link.TabIndex = 28
        Me.T9Link.TabStop = False
        Me.T9Link.Visible = False
        '
        'KryptonLabel10
        '
        Me.KryptonLabel10.Location = New System.Drawing.Point(853, 564)
        Me.KryptonLabel10.Name = "KryptonLabel10"
        Me.KryptonLabel10.Size = New System.Drawing.Size(19, 20)
        Me.KryptonLabel10.TabIndex = 34
        Me.KryptonLabel10.Text = "..."
        Me.KryptonLabel10.Values.ExtraText = ""
        Me.KryptonLabel10.Values.Image = Nothing
        Me.KryptonLabel10.Values.Text = "..."
        Me.KryptonLabel10.Visible = False
        '
        'readonly1
        '
        Me.readonly1.Controls.Add(Me.JrnalType)
        Me.readonly1.Controls.Add(Me.JrnalSrceTextBox)
        Me.readonly1.Controls.Add(Me.JrnalTypeTextBox)
        Me.readonly1.Controls.Add(Me.JrnalSrce)
        Me.readonly1.Controls.Add(Me.lbTarget)
        Me.readonly1.Controls.Add(Me.JrnalTypeLabel)
        Me.readonly1.Controls.Add(Me.lbPostingTarget)
        Me.readonly1.Controls.Add(Me.Panel1)
        Me.readonly1.Dock = System.Windows.Forms.DockStyle.Top
        Me.readonly1.Location = New System.Drawing.Point(0, 0)
        Me.readonly1.Name = "readonly1"
        Me.readonly1.Size = New System.Drawing.Size(927, 84)
        Me.readonly1.TabIndex = 3
        '
        'JrnalType
        '
        Me.JrnalType.LabelStyle = CType(2, ComponentFactory.Krypton.Toolkit.LabelStyle)
        Me.JrnalType.Location = New System.Drawing.Point(23, 12)
        Me.JrnalType.Name = "JrnalType"
        Me.JrnalType.Size = New System.Drawing.Size(79, 20)
        Me.JrnalType.TabIndex = 3
        Me.JrnalType.TabStop = False
        Me.JrnalType.Text = "Journal Type"
        Me.JrnalType.Values.ExtraText = ""
        Me.JrnalType.Values.Image = Nothing
        Me.JrnalType.Values.Text = "Journal Type"
        '
        'JrnalSrceTextBox
        '
        Me.JrnalSrceTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LinesBindingSource, "JrnalSrce", True))
        Me.JrnalSrceTextBox.Location = New System.Drawing.Point(191, 36)
        Me.JrnalSrceTextBox.MaxLength = 5
        Me.JrnalSrceTextBox.Name = "JrnalSrceTextBox"
        Me.JrnalSrceTextBox.ReadOnly = True
        Me.JrnalSrceTextBox.Size = New System.Drawing.Size(91, 20)
        Me.JrnalSrceTextBox.TabIndex = 2
        Me.JrnalSrceTextBox.TabStop = False
        '
        'JrnalTypeTextBox
        '
        Me.JrnalTypeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LinesBindingSource, "JrnalType", True))
        Me.JrnalTypeTextBox.Location = New System.Drawing.Point(191, 9)
        Me.JrnalTypeTextBox.MaxLength = 5
        Me.JrnalTypeTextBox.Name = "JrnalTypeTextBox"
        Me.JrnalTypeTextBox.ReadOnly = True
        Me.JrnalTypeTextBox.Size = New System.Drawing.Size(91, 20)
        Me.JrnalTypeTextBox.TabIndex = 1
        Me.JrnalTypeTextBox.TabStop = False
        '
        'JrnalSrce
        '
        Me.JrnalSrce.LabelStyle = CType(2, ComponentFactory.Krypton.Toolkit.LabelStyle)
        Me.JrnalSrce.Location = New System.Drawing.Point(23, 39)
        Me.JrnalSrce.Name = "JrnalSrce"
        Me.JrnalSrce.Size = New System.Drawing.Size(90, 20)
        Me.JrnalSrce.TabIndex = 3
        Me.JrnalSrce.TabStop = False
        Me.JrnalSrce.Text = "Journal Source"
        Me.JrnalSrce.Values.ExtraText = ""
        Me.JrnalSrce.Values.Image = Nothing
        Me.JrnalSrce.Values.Text = "Journal Source"
        '
        'lbTarget
        '
        Me.lbTarget.LabelStyle = CType(2, ComponentFactory.Krypton.Toolkit.LabelStyle)
        Me.lbTarget.Location = New System.Drawing.Point(191, 62)
        Me.lbTarget.Name = "lbTarget"
        Me.lbTarget.Size = New System.Drawing.Size(19, 20)
        Me.lbTarget.TabIndex = 3
        Me.lbTarget.TabStop = False
        Me.lbTarget.Text = "..."
        Me.lbTarget.UseMnemonic = False
        Me.lbTarget.Values.ExtraText = ""
        Me.lbTarget.Values.Image = Nothing
        Me.lbTarget.Values.Text = "..."
        '
        'JrnalTypeLabel
        '
        Me.JrnalTypeLabel.LabelStyle = CType(2, ComponentFactory.Krypton.Toolkit.LabelStyle)
        Me.JrnalTypeLabel.Location = New System.Drawing.Point(284, 12)
        Me.JrnalTypeLabel.Name = "JrnalTypeLabel"
        Me.JrnalTypeLabel.Size = New System.Drawing.Size(19, 20)
        Me.JrnalTypeLabel.TabIndex = 3
        Me.JrnalTypeLabel.TabStop = False
        Me.JrnalTypeLabel.Text = "..."
        Me.JrnalTypeLabel.UseMnemonic = False
        Me.JrnalTypeLabel.Values.ExtraText = ""
        Me.JrnalTypeLabel.Values.Image = Nothing
        Me.JrnalTypeLabel.Values.Text = "..."
        '
        'lbPostingTarget
        '
        Me.lbPostingTarget.LabelStyle = CType(2, ComponentFactory.Krypton.Toolkit.LabelStyle)
        Me.lbPostingTarget.Location = New System.Drawing.Point(24, 64)
        Me.lbPostingTarget.Name = "lbPostingTarget"
        Me.lbPostingTarget.Size = New System.Drawing.Size(87, 20)
        Me.lbPostingTarget.TabIndex = 3
        Me.lbPostingTarget.TabStop = False
        Me.lbPostingTarget.Text = "Posting target"
        Me.lbPostingTarget.Values.ExtraText = ""
        Me.lbPostingTarget.Values.Image = Nothing
        Me.lbPostingTarget.Values.Text = "Posting target"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.DebitTextBox)
        Me.Panel1.Controls.Add(Me.OUnBalanceTextBox)
        Me.Panel1.Controls.Add(Me.CreditTextBox)
        Me.Panel1.Controls.Add(Me.ODebitTextBox)
        Me.Panel1.Controls.Add(Me.OCreditTextBox)
        Me.Panel1.Controls.Add(Me.UnBalanceTextBox)
        Me.Panel1.Controls.Add(Me.Debit)
        Me.Panel1.Controls.Add(Me.Credit)
        Me.Panel1.Controls.Add(Me.UnBalance)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(442, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(485, 84)
        Me.Panel1.TabIndex = 1
        '
        'DebitTextBox
        '
        Me.DebitTextBox.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DebitTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JBindingSource, "Debit", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation, "-"))
        Me.DebitTextBox.Location = New System.Drawing.Point(147, 6)
        Me.DebitTextBox.MaxLength = 20
        Me.DebitTextBox.Name = "DebitTextBox"
        Me.DebitTextBox.ReadOnly = True
        Me.DebitTextBox.Size = New System.Drawing.Size(159, 20)
        Me.DebitTextBox.TabIndex = 13
        Me.DebitTextBox.TabStop = False
        Me.DebitTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'JBindingSource
        '
        Me.JBindingSource.DataSource = GetType(CYTERIA.BO.LA.J)
        Me.BindingSourceRefresh1.SetReadValuesOnChange(Me.JBindingSource, False)
        '
        'OUnBalanceTextBox
        '
        Me.OUnBalanceTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JBindingSource, "oUnBalance", True))
        Me.OUnBalanceTextBox.Location = New System.Drawing.Point(312, 58)
        Me.OUnBalanceTextBox.Name = "OUnBalanceTextBox"
        Me.OUnBalanceTextBox.ReadOnly = True
        Me.OUnBalanceTextBox.Size = New System.Drawing.Size(147, 20)
        Me.OUnBalanceTextBox.TabIndex = 0
        Me.OUnBalanceTextBox.TabStop = False
        Me.OUnBalanceTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CreditTextBox
        '
        Me.CreditTextBox.BackColor = System.Drawing.SystemColors.ControlLight
        Me.CreditTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JBindingSource, "Credit", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation, "-"))
        Me.CreditTextBox.Location = New System.Drawing.Point(147, 32)
        Me.CreditTextBox.Name = "CreditTextBox"
        Me.CreditTextBox.ReadOnly = True
        Me.CreditTextBox.Size = New System.Drawing.Size(159, 20)
        Me.CreditTextBox.TabIndex = 11
        Me.CreditTextBox.TabStop = False
        Me.CreditTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ODebitTextBox
        '
        Me.ODebitTextBox.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ODebitTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JBindingSource, "oDebit", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation, "-"))
        Me.ODebitTextBox.Location = New System.Drawing.Point(312, 6)
        Me.ODebitTextBox.MaxLength = 20
        Me.ODebitTextBox.Name = "ODebitTextBox"
        Me.ODebitTextBox.ReadOnly = True
        Me.ODebitTextBox.Size = New System.Drawing.Size(147, 20)
        Me.ODebitTextBox.TabIndex = 5
        Me.ODebitTextBox.TabStop = False
        Me.ODebitTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'OCreditTextBox
        '
        Me.OCreditTextBox.BackColor = System.Drawing.SystemColors.ControlLight
        Me.OCreditTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JBindingSource, "oCredit", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation, "-"))
        Me.OCreditTextBox.Location = New System.Drawing.Point(312, 32)
        Me.OCreditTextBox.Name = "OCreditTextBox"
        Me.OCreditTextBox.ReadOnly = True
        Me.OCreditTextBox.Size = New System.Drawing.Size(147, 20)
        Me.OCreditTextBox.TabIndex = 6
        Me.OCreditTextBox.TabStop = False
        Me.OCreditTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UnBalanceTextBox
        '
        Me.UnBalanceTextBox.BackColor = System.Drawing.SystemColors.ControlLight
        Me.UnBalanceTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JBindingSource, "UnBalance", True))
        Me.UnBalanceTextBox.Location = New System.Drawing.Point(147, 58)
        Me.UnBalanceTextBox.Name = "UnBalanceTextBox"
        Me.UnBalanceTextBox.ReadOnly = True
        Me.UnBalanceTextBox.Size = New System.Drawing.Size(159, 20)
        Me.UnBalanceTextBox.TabIndex = 14
        Me.UnBalanceTextBox.TabStop = False
        Me.UnBalanceTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Debit
        '
        Me.Debit.LabelStyle = CType(2, ComponentFactory.Krypton.Toolkit.LabelStyle)
        Me.Debit.Location = New System.Drawing.Point(3, 9)
        Me.Debit.Name = "Debit"
        Me.Debit.Size = New System.Drawing.Size(40, 20)
        Me.Debit.TabIndex = 3
        Me.Debit.TabStop = False
        Me.Debit.Text = "Debit"
        Me.Debit.Values.ExtraText = ""
        Me.Debit.Values.Image = Nothing
        Me.Debit.Values.Text = "Debit"
        '
        'Credit
        '
        Me.Credit.LabelStyle = CType(2, ComponentFactory.Krypton.Toolkit.LabelStyle)
        Me.Credit.Location = New System.Drawing.Point(3, 35)
        Me.Credit.Name = "Credit"
        Me.Credit.Size = New System.Drawing.Size(43, 20)
        Me.Credit.TabIndex = 3
        Me.Credit.TabStop = False
        Me.Credit.Text = "Credit"
        Me.Credit.Values.ExtraText = ""
        Me.Credit.Values.Image = Nothing
        Me.Credit.Values.Text = "Credit"
        '
        'UnBalance
        '
        Me.UnBalance.LabelStyle = CType(2, ComponentFactory.Krypton.Toolkit.LabelStyle)
        Me.UnBalance.Location = New System.Drawing.Point(3, 58)
        Me.UnBalance.Name = "UnBalance"
        Me.UnBalance.Size = New System.Drawing.Size(68, 20)
        Me.UnBalance.TabIndex = 3
        Me.UnBalance.TabStop = False
        Me.UnBalance.Text = "Unbalance"
        Me.UnBalance.Values.ExtraText = ""
        Me.UnBalance.Values.Image = Nothing
        Me.UnBalance.Values.Text = "Unbalance"
        '
        'DocNumPref3
        '
        Me.DocNumPref3.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LinesBindingSource, "DocNumPref3", True))
        Me.DocNumPref3.Location = New System.Drawing.Point(617, 180)
        Me.DocNumPref3.MaxLength = 20
        Me.DocNumPref3.Name = "DocNumPref3"
        Me.DocNumPref3.Size = New System.Drawing.Size(202, 20)
        Me.DocNumPref3.TabIndex = 8
        Me.DocNumPref3.TabStop = False
        '
        'DocNumPref2
        '
        Me.DocNumPref2.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LinesBindingSource, "DocNumPref2", True))
        Me.DocNumPref2.Location = New System.Drawing.Point(617, 154)
        Me.DocNumPref2.MaxLength = 20
        Me.DocNumPref2.Name = "DocNumPref2"
        Me.DocNumPref2.Size = New System.Drawing.Size(202, 20)
        Me.DocNumPref2.TabIndex = 7
        Me.DocNumPref2.TabStop = False
        '
        'DocNumPref1
        '
        Me.DocNumPref1.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LinesBindingSource, "DocNumPref1", True))
        Me.DocNumPref1.Location = New System.Drawing.Point(617, 128)
        Me.DocNumPref1.MaxLength = 20
        Me.DocNumPref1.Name = "DocNumPref1"
        Me.DocNumPref1.Size = New System.Drawing.Size(202, 20)
        Me.DocNumPref1.TabIndex = 6
        Me.DocNumPref1.TabStop = False
        '
        'DocPref3Label
        '
        Me.DocPref3Label.Location = New System.Drawing.Point(459, 178)
        Me.DocPref3Label.Name = "DocPref3Label"
        Me.DocPref3Label.Size = New System.Drawing.Size(60, 20)
        Me.DocPref3Label.TabIndex = 3
        Me.DocPref3Label.TabStop = False
        Me.DocPref3Label.Text = "DocPref3"
        Me.DocPref3Label.Values.ExtraText = ""
        Me.DocPref3Label.Values.Image = Nothing
        Me.DocPref3Label.Values.Text = "DocPref3"
        '
        'DocPref2Label
        '
        Me.DocPref2Label.Location = New System.Drawing.Point(459, 152)
        Me.DocPref2Label.Name = "DocPref2Label"
        Me.DocPref2Label.Size = New System.Drawing.Size(60, 20)
        Me.DocPref2Label.TabIndex = 3
        Me.DocPref2Label.TabStop = False
        Me.DocPref2Label.Text = "DocPref2"
        Me.DocPref2Label.Values.ExtraText = ""
        Me.DocPref2Label.Values.Image = Nothing
        Me.DocPref2Label.Values.Text = "DocPref2"
        '
        'DocPref1Label
        '
        Me.DocPref1Label.Location = New System.Drawing.Point(459, 126)
        Me.DocPref1Label.Name = "DocPref1Label"
        Me.DocPref1Label.Size = New System.Drawing.Size(60, 20)
        Me.DocPref1Label.TabIndex = 3
        Me.DocPref1Label.TabStop = False
        Me.DocPref1Label.Text = "DocPref1"
        Me.DocPref1Label.Values.ExtraText = ""
        Me.DocPref1Label.Values.Image = Nothing
        Me.DocPref1Label.Values.Text = "DocPref1"
        '
        'KryptonLabel5
        '
        Me.KryptonLabel5.Location = New System.Drawing.Point(340, 564)
        Me.KryptonLabel5.Name = "KryptonLabel5"
        Me.KryptonLabel5.Size = New System.Drawing.Size(19, 20)
        Me.KryptonLabel5.TabIndex = 34
        Me.KryptonLabel5.Text = "..."
        Me.KryptonLabel5.Values.ExtraText = ""
        Me.KryptonLabel5.Values.Image = Nothing
        Me.KryptonLabel5.Values.Text = "..."
        Me.KryptonLabel5.Visible = False
        '
        'KryptonLabel4
        '
        Me.KryptonLabel4.Location = New System.Drawing.Point(340, 536)
        Me.KryptonLabel4.Name = "KryptonLabel4"
        Me.KryptonLabel4.Size = New System.Drawing.Size(19, 20)
        Me.KryptonLabel4.TabIndex = 34
        Me.KryptonLabel4.Text = "..."
        Me.KryptonLabel4.Values.ExtraText = ""
        Me.KryptonLabel4.Values.Image = Nothing
        Me.KryptonLabel4.Values.Text = "..."
        Me.KryptonLabel4.Visible = False
        '
        'KryptonLabel2
        '
        Me.KryptonLabel2.Location = New System.Drawing.Point(340, 478)
        Me.KryptonLabel2.Name = "KryptonLabel2"
        Me.KryptonLabel2.Size = New System.Drawing.Size(19, 20)
        Me.KryptonLabel2.TabIndex = 34
        Me.KryptonLabel2.Text = "..."
        Me.KryptonLabel2.Values.ExtraText = ""
        Me.KryptonLabel2.Values.Image = Nothing
        Me.KryptonLabel2.Values.Text = "..."
        Me.KryptonLabel2.Visible = False
        '
        'KryptonLabel3
        '
        Me.KryptonLabel3.Location = New System.Drawing.Point(340, 506)
        Me.KryptonLabel3.Name = "KryptonLabel3"
        Me.KryptonLabel3.Size = New System.Drawing.Size(19, 20)
        Me.KryptonLabel3.TabIndex = 34
        Me.KryptonLabel3.Text = "..."
        Me.KryptonLabel3.Values.ExtraText = ""
        Me.KryptonLabel3.Values.Image = Nothing
        Me.KryptonLabel3.Values.Text = "..."
        Me.KryptonLabel3.Visible = False
        '
        'KryptonLabel1
        '
        Me.KryptonLabel1.Location = New System.Drawing.Point(340, 448)
        Me.KryptonLabel1.Name = "KryptonLabel1"
        Me.KryptonLabel1.Size = New System.Drawing.Size(19, 20)
        Me.KryptonLabel1.TabIndex = 34
        Me.KryptonLabel1.Text = "..."
        Me.KryptonLabel1.Values.ExtraText = ""
        Me.KryptonLabel1.Values.Image = Nothing
        Me.KryptonLabel1.Values.Text = "..."
        Me.KryptonLabel1.Visible = False
        '
        'CALink
        '
        Me.CALink.BackColor = System.Drawing.Color.Transparent
        Me.CALink.DescriptionLabel = Me.AccntNameKLabel
        Me.CALink.LinkLabel = Me.AccntCode
        Me.CALink.LinkSourceCode = "CA"
        Me.CALink.LinkTextBox = Me.AccntCodeTextBox
        Me.CALink.Location = New System.Drawing.Point(340, 264)
        Me.CALink.Margin = New System.Windows.Forms.Padding(4)
        Me.CALink.Name = "CALink"
        Me.CALink.Prompt = "Select Account Code"
        Me.CALink.Size = New System.Drawing.Size(22, 21)
        Me.CALink.TabIndex = 27
        Me.CALink.TabStop = False
        '
        'ARLink
        '
        Me.ARLink.BackColor = System.Drawing.Color.Transparent
        Me.ARLink.DescriptionLabel = Me.AssetNameKLabel
        Me.ARLink.LinkLabel = Me.AssetCode
        Me.ARLink.LinkSourceCode = "AR"
        Me.ARLink.LinkTextBox = Me.AssetCodeTextBox
        Me.ARLink.Location = New System.Drawing.Point(340, 293)
        Me.ARLink.Margin = New System.Windows.Forms.Padding(4)
        Me.ARLink.Name = "ARLink"
        Me.ARLink.Prompt = "Select Asset Code"
        Me.ARLink.Size = New System.Drawing.Size(22, 20)
        Me.ARLink.TabIndex = 27
        Me.ARLink.TabStop = False
        Me.ARLink.Visible = False
        '
        'CNLink
        '
        Me.CNLink.BackColor = System.Drawing.Color.Transparent
        Me.CNLink.DescriptionLabel = Nothing
        Me.CNLink.LinkLabel = Me.ConvCode
        Me.CNLink.LinkSourceCode = "CN"
        Me.CNLink.LinkTextBox = Me.ConvCodeTextBox
        Me.CNLink.Location = New System.Drawing.Point(336, 349)
        Me.CNLink.Margin = New System.Windows.Forms.Padding(4)
        Me.CNLink.Name = "CNLink"
        Me.CNLink.Prompt = "Select Conversion Code"
        Me.CNLink.Size = New System.Drawing.Size(22, 20)
        Me.CNLink.TabIndex = 27
        Me.CNLink.TabStop = False
        '
        'T0Link
        '
        Me.T0Link.BackColor = System.Drawing.Color.Transparent
        Me.T0Link.DescriptionLabel = Me.KryptonLabel1
        Me.T0Link.LinkLabel = Me.AnalT0
        Me.T0Link.LinkSourceCode = "T0"
        Me.T0Link.LinkTextBox = Me.AnalT0TextBox
        Me.T0Link.Location = New System.Drawing.Point(312, 445)
        Me.T0Link.Margin = New System.Windows.Forms.Padding(4)
        Me.T0Link.Name = "T0Link"
        Me.T0Link.Prompt = "Select Analysis Code"
        Me.T0Link.Size = New System.Drawing.Size(22, 22)
        Me.T0Link.TabIndex = 28
        Me.T0Link.TabStop = False
        Me.T0Link.Visible = False
        '
        'T1Link
        '
        Me.T1Link.BackColor = System.Drawing.Color.Transparent
        Me.T1Link.DescriptionLabel = Me.KryptonLabel2
        Me.T1Link.LinkLabel = Me.AnalT1
        Me.T1Link.LinkSourceCode = "T1"
        Me.T1Link.LinkTextBox = Me.AnalT1TextBox
        Me.T1Link.Location = New System.Drawing.Point(312, 474)
        Me.T1Link.Margin = New System.Windows.Forms.Padding(4)
        Me.T1Link.Name = "T1Link"
        Me.T1Link.Prompt = "Select Analysis Code"
        Me.T1Link.Size = New System.Drawing.Size(22, 23)
        Me.T1Link.TabIndex = 28
        Me.T1Link.TabStop = False
        Me.T1Link.Visible = False
        '
        'T2Link
        '
        Me.T2Link.BackColor = System.Drawing.Color.Transparent
        Me.T2Link.DescriptionLabel = Me.KryptonLabel3
        Me.T2Link.LinkLabel = Me.AnalT2
        Me.T2Link.LinkSourceCode = "T2"
        Me.T2Link.LinkTextBox = Me.AnalT2TextBox
        Me.T2Link.Location = New System.Drawing.Point(312, 503)
        Me.T2Link.Margin = New System.Windows.Forms.Padding(4)
        Me.T2Link.Name = "T2Link"
        Me.T2Link.Prompt = "Select Analysis Code"
        Me.T2Link.Size = New System.Drawing.Size(22, 20)
        Me.T2Link.TabIndex = 28
        Me.T2Link.TabStop = False
        Me.T2Link.Visible = False
        '
        'T3Link
        '
        Me.T3Link.BackColor = System.Drawing.Color.Transparent
        Me.T3Link.DescriptionLabel = Me.KryptonLabel4
        Me.T3Link.LinkLabel = Me.AnalT3
        Me.T3Link.LinkSourceCode = "T3"
        Me.T3Link.LinkTextBox = Me.AnalT3TextBox
        Me.T3Link.Location = New System.Drawing.Point(312, 532)
        Me.T3Link.Margin = New System.Windows.Forms.Padding(4)
        Me.T3Link.Name = "T3Link"
        Me.T3Link.Prompt = "Select Analysis Code"
        Me.T3Link.Size = New System.Drawing.Size(22, 23)
        Me.T3Link.TabIndex = 28
        Me.T3Link.TabStop = False
        Me.T3Link.Visible = False
        '
        'T4Link
        '
        Me.T4Link.BackColor = System.Drawing.Color.Transparent
        Me.T4Link.DescriptionLabel = Me.KryptonLabel5
        Me.T4Link.LinkLabel = Me.AnalT4
        Me.T4Link.LinkSourceCode = "T4"
        Me.T4Link.LinkTextBox = Me.AnalT4TextBox
        Me.T4Link.Location = New System.Drawing.Point(312, 561)
        Me.T4Link.Margin = New System.Windows.Forms.Padding(4)
        Me.T4Link.Name = "T4Link"
        Me.T4Link.Prompt = "Select Analysis Code"
        Me.T4Link.Size = New System.Drawing.Size(22, 20)
        Me.T4Link.TabIndex = 28
        Me.T4Link.TabStop = False
        Me.T4Link.Visible = False
        '
        'QueryLink1
        '
        Me.QueryLink1.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink1.DescriptionLabel = Nothing
        Me.QueryLink1.LinkLabel = Nothing
        Me.QueryLink1.LinkSourceCode = "Period"
        Me.QueryLink1.LinkTextBox = Me.PeriodTextBox
        Me.QueryLink1.Location = New System.Drawing.Point(304, 126)
        Me.QueryLink1.Margin = New System.Windows.Forms.Padding(4)
        Me.QueryLink1.Name = "QueryLink1"
        Me.QueryLink1.Prompt = "Select Period"
        Me.QueryLink1.Size = New System.Drawing.Size(23, 22)
        Me.QueryLink1.TabIndex = 27
        Me.QueryLink1.TabStop = False
        '
        'ConfirmPanel
        '
        Me.ConfirmPanel.Controls.Add(Me.lnkDocumentLink)
        Me.ConfirmPanel.Controls.Add(Me.btnOK)
        Me.ConfirmPanel.Controls.Add(Me.btnCancel)
        Me.ConfirmPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ConfirmPanel.Location = New System.Drawing.Point(0, 644)
        Me.ConfirmPanel.Name = "ConfirmPanel"
        Me.ConfirmPanel.PanelBackStyle = CType(7, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.ConfirmPanel.Size = New System.Drawing.Size(927, 25)
        Me.ConfirmPanel.TabIndex = 2
        '
        'lnkDocumentLink
        '
        Me.lnkDocumentLink.Dock = System.Windows.Forms.DockStyle.Left
        Me.lnkDocumentLink.LabelStyle = CType(2, ComponentFactory.Krypton.Toolkit.LabelStyle)
        Me.lnkDocumentLink.Location = New System.Drawing.Point(0, 0)
        Me.lnkDocumentLink.Name = "lnkDocumentLink"
        Me.lnkDocumentLink.Size = New System.Drawing.Size(93, 25)
        Me.lnkDocumentLink.TabIndex = 2
        Me.lnkDocumentLink.Text = "Document Link"
        Me.lnkDocumentLink.Values.ExtraText = ""
        Me.lnkDocumentLink.Values.Image = Nothing
        Me.lnkDocumentLink.Values.Text = "Document Link"
        '
        'btnOK
        '
        Me.btnOK.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnOK.Location = New System.Drawing.Point(747, 0)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(90, 25)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "O&K"
        Me.btnOK.Values.ExtraText = ""
        Me.btnOK.Values.Image = Nothing
        Me.btnOK.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btnOK.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btnOK.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btnOK.Values.Text = "O&K"
        '
        'btnCancel
        '
        Me.btnCancel.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCancel.Location = New System.Drawing.Point(837, 0)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(90, 25)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cance&l"
        Me.btnCancel.Values.ExtraText = ""
        Me.btnCancel.Values.Image = Nothing
        Me.btnCancel.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btnCancel.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btnCancel.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btnCancel.Values.Text = "Cance&l"
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.AutoSize = True
        Me.TableLayoutPanel3.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel3.ColumnCount = 4
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.TableLayoutPanel3.Controls.Add(Label3, 2, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(200, 100)
        Me.TableLayoutPanel3.TabIndex = 0
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.DataSource = Me.LinesBindingSource
        Me.ErrorProvider1.RightToLeft = True
        '
        'ActionBar1
        '
        Me.ActionBar1.AutoSize = True
        Me.ActionBar1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ActionBar1.Cmds = New String(-1) {}
        Me.ActionBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ActionBar1.Location = New System.Drawing.Point(0, 0)
        Me.ActionBar1.Margin = New System.Windows.Forms.Padding(4)
        Me.ActionBar1.Name = "ActionBar1"
        Me.ActionBar1.Size = New System.Drawing.Size(927, 25)
        Me.ActionBar1.SpecCmd1 = "Print"
        Me.ActionBar1.SpecCmd2 = "Refresh"
        Me.ActionBar1.TabIndex = 3
        '
        'JEUI
        '
        Me.Name = "JEUI"
        Me.Size = New System.Drawing.Size(929, 701)
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.Panel.ResumeLayout(False)
        Me.Part.Panel.PerformLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.ResumeLayout(False)
        CType(Me.LinesBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WP.ResumeLayout(False)
        Me.WP.PerformLayout()
        CType(Me.readonly1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.readonly1.ResumeLayout(False)
        Me.readonly1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.JBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ConfirmPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ConfirmPanel.ResumeLayout(False)
        Me.ConfirmPanel.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
