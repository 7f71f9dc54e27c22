Namespace LA
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LILineUI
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
        Me.LILineBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.key = New System.Windows.Forms.Panel
        Me.lbLiCode = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.LiCodeTextBox = New System.Windows.Forms.TextBox
        Me.lbLineNo = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.LineNoTextBox = New System.Windows.Forms.TextBox
        Me.lbLookUp = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.LookUpTextBox = New System.Windows.Forms.TextBox
        Me.lbJrnalType = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.JrnalTypeTextBox = New System.Windows.Forms.TextBox
        Me.lbJrnalSrce = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.JrnalSrceTextBox = New System.Windows.Forms.TextBox
        Me.lbTreference = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.TreferenceTextBox = New System.Windows.Forms.TextBox
        Me.lbPeriod = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.PeriodTextBox = New System.Windows.Forms.TextBox
        Me.lbTransDate = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.TransDateTextBox = New System.Windows.Forms.TextBox
        Me.lbEntryDate = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.EntryDateTextBox = New System.Windows.Forms.TextBox
        Me.lbDueDate = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.DueDateTextBox = New System.Windows.Forms.TextBox
        Me.lbDescriptn = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.DescriptnTextBox = New System.Windows.Forms.TextBox
        Me.lbAccntCode = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AccntCodeTextBox = New System.Windows.Forms.TextBox
        Me.lbAssetCode = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AssetCodeTextBox = New System.Windows.Forms.TextBox
        Me.lbAssetSub = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AssetSubTextBox = New System.Windows.Forms.TextBox
        Me.lbAssetInd = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AssetIndTextBox = New System.Windows.Forms.TextBox
        Me.lbConvCode = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.ConvCodeTextBox = New System.Windows.Forms.TextBox
        Me.lbOtherAmt = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.OtherAmtTextBox = New System.Windows.Forms.TextBox
        Me.lbAmount = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AmountTextBox = New System.Windows.Forms.TextBox
        Me.lbD_C = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.D_CTextBox = New System.Windows.Forms.TextBox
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
        Me.lbWorkSpace0 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.WorkSpace0TextBox = New System.Windows.Forms.TextBox
        Me.lbWorkSpace1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.WorkSpace1TextBox = New System.Windows.Forms.TextBox
        Me.lbWorkSpace2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.WorkSpace2TextBox = New System.Windows.Forms.TextBox
        Me.lbWorkSpace3 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.WorkSpace3TextBox = New System.Windows.Forms.TextBox
        Me.lbWorkSpace4 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.WorkSpace4TextBox = New System.Windows.Forms.TextBox
        Me.lbWorkSpace5 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.WorkSpace5TextBox = New System.Windows.Forms.TextBox
        Me.lbWorkSpace6 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.WorkSpace6TextBox = New System.Windows.Forms.TextBox
        Me.lbWorkSpace7 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.WorkSpace7TextBox = New System.Windows.Forms.TextBox
        Me.lbWorkSpace8 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.WorkSpace8TextBox = New System.Windows.Forms.TextBox
        Me.lbWorkSpace9 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.WorkSpace9TextBox = New System.Windows.Forms.TextBox
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.WP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WP.SuspendLayout()
        CType(Me.LILineBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.key.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WP
        '
        Me.WP.Controls.Add(Me.key)
        Me.WP.Controls.Add(Me.lbLiCode)
        Me.WP.Controls.Add(Me.lbLineNo)
        Me.WP.Controls.Add(Me.lbLookUp)
        Me.WP.Controls.Add(Me.LookUpTextBox)
        Me.WP.Controls.Add(Me.lbJrnalType)
        Me.WP.Controls.Add(Me.JrnalTypeTextBox)
        Me.WP.Controls.Add(Me.lbJrnalSrce)
        Me.WP.Controls.Add(Me.JrnalSrceTextBox)
        Me.WP.Controls.Add(Me.lbTreference)
        Me.WP.Controls.Add(Me.TreferenceTextBox)
        Me.WP.Controls.Add(Me.lbPeriod)
        Me.WP.Controls.Add(Me.PeriodTextBox)
        Me.WP.Controls.Add(Me.lbTransDate)
        Me.WP.Controls.Add(Me.TransDateTextBox)
        Me.WP.Controls.Add(Me.lbEntryDate)
        Me.WP.Controls.Add(Me.EntryDateTextBox)
        Me.WP.Controls.Add(Me.lbDueDate)
        Me.WP.Controls.Add(Me.DueDateTextBox)
        Me.WP.Controls.Add(Me.lbDescriptn)
        Me.WP.Controls.Add(Me.DescriptnTextBox)
        Me.WP.Controls.Add(Me.lbAccntCode)
        Me.WP.Controls.Add(Me.AccntCodeTextBox)
        Me.WP.Controls.Add(Me.lbAssetCode)
        Me.WP.Controls.Add(Me.AssetCodeTextBox)
        Me.WP.Controls.Add(Me.lbAssetSub)
        Me.WP.Controls.Add(Me.AssetSubTextBox)
        Me.WP.Controls.Add(Me.lbAssetInd)
        Me.WP.Controls.Add(Me.AssetIndTextBox)
        Me.WP.Controls.Add(Me.lbConvCode)
        Me.WP.Controls.Add(Me.ConvCodeTextBox)
        Me.WP.Controls.Add(Me.lbOtherAmt)
        Me.WP.Controls.Add(Me.OtherAmtTextBox)
        Me.WP.Controls.Add(Me.lbAmount)
        Me.WP.Controls.Add(Me.AmountTextBox)
        Me.WP.Controls.Add(Me.lbD_C)
        Me.WP.Controls.Add(Me.D_CTextBox)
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
        Me.WP.Controls.Add(Me.lbWorkSpace0)
        Me.WP.Controls.Add(Me.WorkSpace0TextBox)
        Me.WP.Controls.Add(Me.lbWorkSpace1)
        Me.WP.Controls.Add(Me.WorkSpace1TextBox)
        Me.WP.Controls.Add(Me.lbWorkSpace2)
        Me.WP.Controls.Add(Me.WorkSpace2TextBox)
        Me.WP.Controls.Add(Me.lbWorkSpace3)
        Me.WP.Controls.Add(Me.WorkSpace3TextBox)
        Me.WP.Controls.Add(Me.lbWorkSpace4)
        Me.WP.Controls.Add(Me.WorkSpace4TextBox)
        Me.WP.Controls.Add(Me.lbWorkSpace5)
        Me.WP.Controls.Add(Me.WorkSpace5TextBox)
        Me.WP.Controls.Add(Me.lbWorkSpace6)
        Me.WP.Controls.Add(Me.WorkSpace6TextBox)
        Me.WP.Controls.Add(Me.lbWorkSpace7)
        Me.WP.Controls.Add(Me.WorkSpace7TextBox)
        Me.WP.Controls.Add(Me.lbWorkSpace8)
        Me.WP.Controls.Add(Me.WorkSpace8TextBox)
        Me.WP.Controls.Add(Me.lbWorkSpace9)
        Me.WP.Controls.Add(Me.WorkSpace9TextBox)
        '
        'LILineBindingSource
        '
        Me.LILineBindingSource.DataSource = GetType(CYTERIA.BO.LA.LILine)
        '
        'key
        '
        Me.key.Controls.Add(Me.LiCodeTextBox)
        Me.key.Controls.Add(Me.LineNoTextBox)
        Me.key.Location = New System.Drawing.Point(150, 8)
        Me.key.Name = "key"
        Me.key.Size = New System.Drawing.Size(170, 48)
        Me.lbLiCode.Location = New System.Drawing.Point(12, 8)
        Me.lbLiCode.Name = "lbLiCode"
        Me.lbLiCode.Values.Text = "LiCode"
        Me.LiCodeTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.LiCodeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LILineBindingSource, "LiCode", True))
        Me.LiCodeTextBox.Location = New System.Drawing.Point(0, 0)
        Me.LiCodeTextBox.Name = "LiCodeTextBox"
        Me.LiCodeTextBox.Size = New System.Drawing.Size(160, 20)
        Me.LiCodeTextBox.TabIndex = 1
        Me.lbLineNo.Location = New System.Drawing.Point(12, 32)
        Me.lbLineNo.Name = "lbLineNo"
        Me.lbLineNo.Values.Text = "LineNo"
        Me.LineNoTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.LineNoTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LILineBindingSource, "LineNo", True))
        Me.LineNoTextBox.Location = New System.Drawing.Point(0, 24)
        Me.LineNoTextBox.Name = "LineNoTextBox"
        Me.LineNoTextBox.Size = New System.Drawing.Size(160, 20)
        Me.LineNoTextBox.TabIndex = 2
        Me.lbLookUp.Location = New System.Drawing.Point(12, 72)
        Me.lbLookUp.Name = "lbLookUp"
        Me.lbLookUp.Values.Text = "LookUp"
        Me.LookUpTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LILineBindingSource, "LookUp", True))
        Me.LookUpTextBox.Location = New System.Drawing.Point(150, 72)
        Me.LookUpTextBox.Name = "LookUpTextBox"
        Me.LookUpTextBox.Size = New System.Drawing.Size(250, 20)
        Me.LookUpTextBox.TabIndex = 3
        Me.lbJrnalType.Location = New System.Drawing.Point(12, 96)
        Me.lbJrnalType.Name = "lbJrnalType"
        Me.lbJrnalType.Values.Text = "JrnalType"
        Me.JrnalTypeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LILineBindingSource, "JrnalType", True))
        Me.JrnalTypeTextBox.Location = New System.Drawing.Point(150, 96)
        Me.JrnalTypeTextBox.Name = "JrnalTypeTextBox"
        Me.JrnalTypeTextBox.Size = New System.Drawing.Size(250, 20)
        Me.JrnalTypeTextBox.TabIndex = 4
        Me.lbJrnalSrce.Location = New System.Drawing.Point(12, 120)
        Me.lbJrnalSrce.Name = "lbJrnalSrce"
        Me.lbJrnalSrce.Values.Text = "JrnalSrce"
        Me.JrnalSrceTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LILineBindingSource, "JrnalSrce", True))
        Me.JrnalSrceTextBox.Location = New System.Drawing.Point(150, 120)
        Me.JrnalSrceTextBox.Name = "JrnalSrceTextBox"
        Me.JrnalSrceTextBox.Size = New System.Drawing.Size(250, 20)
        Me.JrnalSrceTextBox.TabIndex = 5
        Me.lbTreference.Location = New System.Drawing.Point(12, 144)
        Me.lbTreference.Name = "lbTreference"
        Me.lbTreference.Values.Text = "Treference"
        Me.TreferenceTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LILineBindingSource, "Treference", True))
        Me.TreferenceTextBox.Location = New System.Drawing.Point(150, 144)
        Me.TreferenceTextBox.Name = "TreferenceTextBox"
        Me.TreferenceTextBox.Size = New System.Drawing.Size(250, 20)
        Me.TreferenceTextBox.TabIndex = 6
        Me.lbPeriod.Location = New System.Drawing.Point(12, 168)
        Me.lbPeriod.Name = "lbPeriod"
        Me.lbPeriod.Values.Text = "Period"
        Me.PeriodTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LILineBindingSource, "Period", True))
        Me.PeriodTextBox.Location = New System.Drawing.Point(150, 168)
        Me.PeriodTextBox.Name = "PeriodTextBox"
        Me.PeriodTextBox.Size = New System.Drawing.Size(250, 20)
        Me.PeriodTextBox.TabIndex = 7
        Me.lbTransDate.Location = New System.Drawing.Point(12, 192)
        Me.lbTransDate.Name = "lbTransDate"
        Me.lbTransDate.Values.Text = "TransDate"
        Me.TransDateTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LILineBindingSource, "TransDate", True))
        Me.TransDateTextBox.Location = New System.Drawing.Point(150, 192)
        Me.TransDateTextBox.Name = "TransDateTextBox"
        Me.TransDateTextBox.Size = New System.Drawing.Size(250, 20)
        Me.TransDateTextBox.TabIndex = 8
        Me.lbEntryDate.Location = New System.Drawing.Point(12, 216)
        Me.lbEntryDate.Name = "lbEntryDate"
        Me.lbEntryDate.Values.Text = "EntryDate"
        Me.EntryDateTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LILineBindingSource, "EntryDate", True))
        Me.EntryDateTextBox.Location = New System.Drawing.Point(150, 216)
        Me.EntryDateTextBox.Name = "EntryDateTextBox"
        Me.EntryDateTextBox.Size = New System.Drawing.Size(250, 20)
        Me.EntryDateTextBox.TabIndex = 9
        Me.lbDueDate.Location = New System.Drawing.Point(12, 240)
        Me.lbDueDate.Name = "lbDueDate"
        Me.lbDueDate.Values.Text = "DueDate"
        Me.DueDateTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LILineBindingSource, "DueDate", True))
        Me.DueDateTextBox.Location = New System.Drawing.Point(150, 240)
        Me.DueDateTextBox.Name = "DueDateTextBox"
        Me.DueDateTextBox.Size = New System.Drawing.Size(250, 20)
        Me.DueDateTextBox.TabIndex = 10
        Me.lbDescriptn.Location = New System.Drawing.Point(12, 264)
        Me.lbDescriptn.Name = "lbDescriptn"
        Me.lbDescriptn.Values.Text = "Descriptn"
        Me.DescriptnTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LILineBindingSource, "Descriptn", True))
        Me.DescriptnTextBox.Location = New System.Drawing.Point(150, 264)
        Me.DescriptnTextBox.Name = "DescriptnTextBox"
        Me.DescriptnTextBox.Size = New System.Drawing.Size(250, 20)
        Me.DescriptnTextBox.TabIndex = 11
        Me.lbAccntCode.Location = New System.Drawing.Point(12, 288)
        Me.lbAccntCode.Name = "lbAccntCode"
        Me.lbAccntCode.Values.Text = "AccntCode"
        Me.AccntCodeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LILineBindingSource, "AccntCode", True))
        Me.AccntCodeTextBox.Location = New System.Drawing.Point(150, 288)
        Me.AccntCodeTextBox.Name = "AccntCodeTextBox"
        Me.AccntCodeTextBox.Size = New System.Drawing.Size(250, 20)
        Me.AccntCodeTextBox.TabIndex = 12
        Me.lbAssetCode.Location = New System.Drawing.Point(12, 312)
        Me.lbAssetCode.Name = "lbAssetCode"
        Me.lbAssetCode.Values.Text = "AssetCode"
        Me.AssetCodeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LILineBindingSource, "AssetCode", True))
        Me.AssetCodeTextBox.Location = New System.Drawing.Point(150, 312)
        Me.AssetCodeTextBox.Name = "AssetCodeTextBox"
        Me.AssetCodeTextBox.Size = New System.Drawing.Size(250, 20)
        Me.AssetCodeTextBox.TabIndex = 13
        Me.lbAssetSub.Location = New System.Drawing.Point(12, 336)
        Me.lbAssetSub.Name = "lbAssetSub"
        Me.lbAssetSub.Values.Text = "AssetSub"
        Me.AssetSubTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LILineBindingSource, "AssetSub", True))
        Me.AssetSubTextBox.Location = New System.Drawing.Point(150, 336)
        Me.AssetSubTextBox.Name = "AssetSubTextBox"
        Me.AssetSubTextBox.Size = New System.Drawing.Size(250, 20)
        Me.AssetSubTextBox.TabIndex = 14
        Me.lbAssetInd.Location = New System.Drawing.Point(12, 360)
        Me.lbAssetInd.Name = "lbAssetInd"
        Me.lbAssetInd.Values.Text = "AssetInd"
        Me.AssetIndTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LILineBindingSource, "AssetInd", True))
        Me.AssetIndTextBox.Location = New System.Drawing.Point(150, 360)
        Me.AssetIndTextBox.Name = "AssetIndTextBox"
        Me.AssetIndTextBox.Size = New System.Drawing.Size(250, 20)
        Me.AssetIndTextBox.TabIndex = 15
        Me.lbConvCode.Location = New System.Drawing.Point(12, 384)
        Me.lbConvCode.Name = "lbConvCode"
        Me.lbConvCode.Values.Text = "ConvCode"
        Me.ConvCodeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LILineBindingSource, "ConvCode", True))
        Me.ConvCodeTextBox.Location = New System.Drawing.Point(150, 384)
        Me.ConvCodeTextBox.Name = "ConvCodeTextBox"
        Me.ConvCodeTextBox.Size = New System.Drawing.Size(250, 20)
        Me.ConvCodeTextBox.TabIndex = 16
        Me.lbOtherAmt.Location = New System.Drawing.Point(12, 408)
        Me.lbOtherAmt.Name = "lbOtherAmt"
        Me.lbOtherAmt.Values.Text = "OtherAmt"
        Me.OtherAmtTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LILineBindingSource, "OtherAmt", True))
        Me.OtherAmtTextBox.Location = New System.Drawing.Point(150, 408)
        Me.OtherAmtTextBox.Name = "OtherAmtTextBox"
        Me.OtherAmtTextBox.Size = New System.Drawing.Size(250, 20)
        Me.OtherAmtTextBox.TabIndex = 17
        Me.lbAmount.Location = New System.Drawing.Point(12, 432)
        Me.lbAmount.Name = "lbAmount"
        Me.lbAmount.Values.Text = "Amount"
        Me.AmountTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LILineBindingSource, "Amount", True))
        Me.AmountTextBox.Location = New System.Drawing.Point(150, 432)
        Me.AmountTextBox.Name = "AmountTextBox"
        Me.AmountTextBox.Size = New System.Drawing.Size(250, 20)
        Me.AmountTextBox.TabIndex = 18
        Me.lbD_C.Location = New System.Drawing.Point(12, 456)
        Me.lbD_C.Name = "lbD_C"
        Me.lbD_C.Values.Text = "D_C"
        Me.D_CTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LILineBindingSource, "D_C", True))
        Me.D_CTextBox.Location = New System.Drawing.Point(150, 456)
        Me.D_CTextBox.Name = "D_CTextBox"
        Me.D_CTextBox.Size = New System.Drawing.Size(250, 20)
        Me.D_CTextBox.TabIndex = 19
        Me.lbAnalT0.Location = New System.Drawing.Point(12, 480)
        Me.lbAnalT0.Name = "lbAnalT0"
        Me.lbAnalT0.Values.Text = "AnalT0"
        Me.AnalT0TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LILineBindingSource, "AnalT0", True))
        Me.AnalT0TextBox.Location = New System.Drawing.Point(150, 480)
        Me.AnalT0TextBox.Name = "AnalT0TextBox"
        Me.AnalT0TextBox.Size = New System.Drawing.Size(250, 20)
        Me.AnalT0TextBox.TabIndex = 20
        Me.lbAnalT1.Location = New System.Drawing.Point(12, 504)
        Me.lbAnalT1.Name = "lbAnalT1"
        Me.lbAnalT1.Values.Text = "AnalT1"
        Me.AnalT1TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LILineBindingSource, "AnalT1", True))
        Me.AnalT1TextBox.Location = New System.Drawing.Point(150, 504)
        Me.AnalT1TextBox.Name = "AnalT1TextBox"
        Me.AnalT1TextBox.Size = New System.Drawing.Size(250, 20)
        Me.AnalT1TextBox.TabIndex = 21
        Me.lbAnalT2.Location = New System.Drawing.Point(432, 72)
        Me.lbAnalT2.Name = "lbAnalT2"
        Me.lbAnalT2.Values.Text = "AnalT2"
        Me.AnalT2TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LILineBindingSource, "AnalT2", True))
        Me.AnalT2TextBox.Location = New System.Drawing.Point(570, 72)
        Me.AnalT2TextBox.Name = "AnalT2TextBox"
        Me.AnalT2TextBox.Size = New System.Drawing.Size(250, 20)
        Me.AnalT2TextBox.TabIndex = 22
        Me.lbAnalT3.Location = New System.Drawing.Point(432, 96)
        Me.lbAnalT3.Name = "lbAnalT3"
        Me.lbAnalT3.Values.Text = "AnalT3"
        Me.AnalT3TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LILineBindingSource, "AnalT3", True))
        Me.AnalT3TextBox.Location = New System.Drawing.Point(570, 96)
        Me.AnalT3TextBox.Name = "AnalT3TextBox"
        Me.AnalT3TextBox.Size = New System.Drawing.Size(250, 20)
        Me.AnalT3TextBox.TabIndex = 23
        Me.lbAnalT4.Location = New System.Drawing.Point(432, 120)
        Me.lbAnalT4.Name = "lbAnalT4"
        Me.lbAnalT4.Values.Text = "AnalT4"
        Me.AnalT4TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LILineBindingSource, "AnalT4", True))
        Me.AnalT4TextBox.Location = New System.Drawing.Point(570, 120)
        Me.AnalT4TextBox.Name = "AnalT4TextBox"
        Me.AnalT4TextBox.Size = New System.Drawing.Size(250, 20)
        Me.AnalT4TextBox.TabIndex = 24
        Me.lbAnalT5.Location = New System.Drawing.Point(432, 144)
        Me.lbAnalT5.Name = "lbAnalT5"
        Me.lbAnalT5.Values.Text = "AnalT5"
        Me.AnalT5TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LILineBindingSource, "AnalT5", True))
        Me.AnalT5TextBox.Location = New System.Drawing.Point(570, 144)
        Me.AnalT5TextBox.Name = "AnalT5TextBox"
        Me.AnalT5TextBox.Size = New System.Drawing.Size(250, 20)
        Me.AnalT5TextBox.TabIndex = 25
        Me.lbAnalT6.Location = New System.Drawing.Point(432, 168)
        Me.lbAnalT6.Name = "lbAnalT6"
        Me.lbAnalT6.Values.Text = "AnalT6"
        Me.AnalT6TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LILineBindingSource, "AnalT6", True))
        Me.AnalT6TextBox.Location = New System.Drawing.Point(570, 168)
        Me.AnalT6TextBox.Name = "AnalT6TextBox"
        Me.AnalT6TextBox.Size = New System.Drawing.Size(250, 20)
        Me.AnalT6TextBox.TabIndex = 26
        Me.lbAnalT7.Location = New System.Drawing.Point(432, 192)
        Me.lbAnalT7.Name = "lbAnalT7"
        Me.lbAnalT7.Values.Text = "AnalT7"
        Me.AnalT7TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LILineBindingSource, "AnalT7", True))
        Me.AnalT7TextBox.Location = New System.Drawing.Point(570, 192)
        Me.AnalT7TextBox.Name = "AnalT7TextBox"
        Me.AnalT7TextBox.Size = New System.Drawing.Size(250, 20)
        Me.AnalT7TextBox.TabIndex = 27
        Me.lbAnalT8.Location = New System.Drawing.Point(432, 216)
        Me.lbAnalT8.Name = "lbAnalT8"
        Me.lbAnalT8.Values.Text = "AnalT8"
        Me.AnalT8TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LILineBindingSource, "AnalT8", True))
        Me.AnalT8TextBox.Location = New System.Drawing.Point(570, 216)
        Me.AnalT8TextBox.Name = "AnalT8TextBox"
        Me.AnalT8TextBox.Size = New System.Drawing.Size(250, 20)
        Me.AnalT8TextBox.TabIndex = 28
        Me.lbAnalT9.Location = New System.Drawing.Point(432, 240)
        Me.lbAnalT9.Name = "lbAnalT9"
        Me.lbAnalT9.Values.Text = "AnalT9"
        Me.AnalT9TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LILineBindingSource, "AnalT9", True))
        Me.AnalT9TextBox.Location = New System.Drawing.Point(570, 240)
        Me.AnalT9TextBox.Name = "AnalT9TextBox"
        Me.AnalT9TextBox.Size = New System.Drawing.Size(250, 20)
        Me.AnalT9TextBox.TabIndex = 29
        Me.lbWorkSpace0.Location = New System.Drawing.Point(432, 264)
        Me.lbWorkSpace0.Name = "lbWorkSpace0"
        Me.lbWorkSpace0.Values.Text = "WorkSpace0"
        Me.WorkSpace0TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LILineBindingSource, "WorkSpace0", True))
        Me.WorkSpace0TextBox.Location = New System.Drawing.Point(570, 264)
        Me.WorkSpace0TextBox.Name = "WorkSpace0TextBox"
        Me.WorkSpace0TextBox.Size = New System.Drawing.Size(250, 20)
        Me.WorkSpace0TextBox.TabIndex = 30
        Me.lbWorkSpace1.Location = New System.Drawing.Point(432, 288)
        Me.lbWorkSpace1.Name = "lbWorkSpace1"
        Me.lbWorkSpace1.Values.Text = "WorkSpace1"
        Me.WorkSpace1TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LILineBindingSource, "WorkSpace1", True))
        Me.WorkSpace1TextBox.Location = New System.Drawing.Point(570, 288)
        Me.WorkSpace1TextBox.Name = "WorkSpace1TextBox"
        Me.WorkSpace1TextBox.Size = New System.Drawing.Size(250, 20)
        Me.WorkSpace1TextBox.TabIndex = 31
        Me.lbWorkSpace2.Location = New System.Drawing.Point(432, 312)
        Me.lbWorkSpace2.Name = "lbWorkSpace2"
        Me.lbWorkSpace2.Values.Text = "WorkSpace2"
        Me.WorkSpace2TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LILineBindingSource, "WorkSpace2", True))
        Me.WorkSpace2TextBox.Location = New System.Drawing.Point(570, 312)
        Me.WorkSpace2TextBox.Name = "WorkSpace2TextBox"
        Me.WorkSpace2TextBox.Size = New System.Drawing.Size(250, 20)
        Me.WorkSpace2TextBox.TabIndex = 32
        Me.lbWorkSpace3.Location = New System.Drawing.Point(432, 336)
        Me.lbWorkSpace3.Name = "lbWorkSpace3"
        Me.lbWorkSpace3.Values.Text = "WorkSpace3"
        Me.WorkSpace3TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LILineBindingSource, "WorkSpace3", True))
        Me.WorkSpace3TextBox.Location = New System.Drawing.Point(570, 336)
        Me.WorkSpace3TextBox.Name = "WorkSpace3TextBox"
        Me.WorkSpace3TextBox.Size = New System.Drawing.Size(250, 20)
        Me.WorkSpace3TextBox.TabIndex = 33
        Me.lbWorkSpace4.Location = New System.Drawing.Point(432, 360)
        Me.lbWorkSpace4.Name = "lbWorkSpace4"
        Me.lbWorkSpace4.Values.Text = "WorkSpace4"
        Me.WorkSpace4TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LILineBindingSource, "WorkSpace4", True))
        Me.WorkSpace4TextBox.Location = New System.Drawing.Point(570, 360)
        Me.WorkSpace4TextBox.Name = "WorkSpace4TextBox"
        Me.WorkSpace4TextBox.Size = New System.Drawing.Size(250, 20)
        Me.WorkSpace4TextBox.TabIndex = 34
        Me.lbWorkSpace5.Location = New System.Drawing.Point(432, 384)
        Me.lbWorkSpace5.Name = "lbWorkSpace5"
        Me.lbWorkSpace5.Values.Text = "WorkSpace5"
        Me.WorkSpace5TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LILineBindingSource, "WorkSpace5", True))
        Me.WorkSpace5TextBox.Location = New System.Drawing.Point(570, 384)
        Me.WorkSpace5TextBox.Name = "WorkSpace5TextBox"
        Me.WorkSpace5TextBox.Size = New System.Drawing.Size(250, 20)
        Me.WorkSpace5TextBox.TabIndex = 35
        Me.lbWorkSpace6.Location = New System.Drawing.Point(432, 408)
        Me.lbWorkSpace6.Name = "lbWorkSpace6"
        Me.lbWorkSpace6.Values.Text = "WorkSpace6"
        Me.WorkSpace6TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LILineBindingSource, "WorkSpace6", True))
        Me.WorkSpace6TextBox.Location = New System.Drawing.Point(570, 408)
        Me.WorkSpace6TextBox.Name = "WorkSpace6TextBox"
        Me.WorkSpace6TextBox.Size = New System.Drawing.Size(250, 20)
        Me.WorkSpace6TextBox.TabIndex = 36
        Me.lbWorkSpace7.Location = New System.Drawing.Point(432, 432)
        Me.lbWorkSpace7.Name = "lbWorkSpace7"
        Me.lbWorkSpace7.Values.Text = "WorkSpace7"
        Me.WorkSpace7TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LILineBindingSource, "WorkSpace7", True))
        Me.WorkSpace7TextBox.Location = New System.Drawing.Point(570, 432)
        Me.WorkSpace7TextBox.Name = "WorkSpace7TextBox"
        Me.WorkSpace7TextBox.Size = New System.Drawing.Size(250, 20)
        Me.WorkSpace7TextBox.TabIndex = 37
        Me.lbWorkSpace8.Location = New System.Drawing.Point(432, 456)
        Me.lbWorkSpace8.Name = "lbWorkSpace8"
        Me.lbWorkSpace8.Values.Text = "WorkSpace8"
        Me.WorkSpace8TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LILineBindingSource, "WorkSpace8", True))
        Me.WorkSpace8TextBox.Location = New System.Drawing.Point(570, 456)
        Me.WorkSpace8TextBox.Name = "WorkSpace8TextBox"
        Me.WorkSpace8TextBox.Size = New System.Drawing.Size(250, 20)
        Me.WorkSpace8TextBox.TabIndex = 38
        Me.lbWorkSpace9.Location = New System.Drawing.Point(432, 480)
        Me.lbWorkSpace9.Name = "lbWorkSpace9"
        Me.lbWorkSpace9.Values.Text = "WorkSpace9"
        Me.WorkSpace9TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LILineBindingSource, "WorkSpace9", True))
        Me.WorkSpace9TextBox.Location = New System.Drawing.Point(570, 480)
        Me.WorkSpace9TextBox.Name = "WorkSpace9TextBox"
        Me.WorkSpace9TextBox.Size = New System.Drawing.Size(250, 20)
        Me.WorkSpace9TextBox.TabIndex = 39
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.DataSource = Me.LILineBindingSource
        '
        'LILineUI
        '
        Me.Name = "LILineUI"
        CType(Me.WP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WP.ResumeLayout(False)
        Me.WP.PerformLayout()
        CType(Me.LILineBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.key.ResumeLayout(False)
        Me.key.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LILineBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents key As System.Windows.Forms.Panel
    Friend WithEvents lbLiCode As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents LiCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbLineNo As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents LineNoTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbLookUp As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents LookUpTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbJrnalType As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents JrnalTypeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbJrnalSrce As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents JrnalSrceTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbTreference As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents TreferenceTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbPeriod As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents PeriodTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbTransDate As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents TransDateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbEntryDate As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents EntryDateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbDueDate As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents DueDateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbDescriptn As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents DescriptnTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbAccntCode As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AccntCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbAssetCode As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AssetCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbAssetSub As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AssetSubTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbAssetInd As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AssetIndTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbConvCode As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents ConvCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbOtherAmt As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents OtherAmtTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbAmount As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AmountTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbD_C As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents D_CTextBox As System.Windows.Forms.TextBox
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
    Friend WithEvents lbWorkSpace0 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents WorkSpace0TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbWorkSpace1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents WorkSpace1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbWorkSpace2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents WorkSpace2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbWorkSpace3 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents WorkSpace3TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbWorkSpace4 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents WorkSpace4TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbWorkSpace5 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents WorkSpace5TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbWorkSpace6 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents WorkSpace6TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbWorkSpace7 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents WorkSpace7TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbWorkSpace8 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents WorkSpace8TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbWorkSpace9 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents WorkSpace9TextBox As System.Windows.Forms.TextBox
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider

End Class
End Namespace
