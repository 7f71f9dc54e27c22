Namespace PS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DBUI
    Inherits UIGenPart

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DBUI))
        Me.DBBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DbIdTextBox = New System.Windows.Forms.TextBox()
        Me.key = New System.Windows.Forms.Panel()
        Me.QueryLink2 = New QueryLink()
        Me.DescriptionTextBox = New System.Windows.Forms.TextBox()
        Me.BackupFileDriveTextBox = New System.Windows.Forms.TextBox()
        Me.DataAccessGroupTextBox = New System.Windows.Forms.TextBox()
        Me.DecimalPlacesTextBox = New System.Windows.Forms.TextBox()
        Me.DBID = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.DESCRIPTN = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.DAG = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.BACKUPFILEDRIVE = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.DECIMALPLACES = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.DATEFORMAT = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.DECIMALSEPERATOR = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.THOUSANDSEPERATOR = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.cbDateFormat = New System.Windows.Forms.ComboBox()
        Me.cbDecimalSeperator = New System.Windows.Forms.ComboBox()
        Me.cbThousandSeperator = New System.Windows.Forms.ComboBox()
        Me.QueryLink1 = New QueryLink()
        Me.PrimaryBudgetTextBox = New System.Windows.Forms.TextBox()
        Me.PrimaryBudget = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.QueryLink3 = New QueryLink()
        Me.KryptonBorderEdge1 = New ComponentFactory.Krypton.Toolkit.KryptonBorderEdge()
        Me.KryptonBorderEdge2 = New ComponentFactory.Krypton.Toolkit.KryptonBorderEdge()
        Me.BUDGETCHECK = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.Formats = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.FolderLink1 = New velvatix.UI.FolderLink()
        Me.NDecimalPlaces = New System.Windows.Forms.TextBox()
        Me.LA = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.PB = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        CType(Me.WP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WP.SuspendLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Part.Panel.SuspendLayout()
        Me.Part.SuspendLayout()
        CType(Me.DBBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.key.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WP
        '
        Me.WP.Controls.Add(Me.FolderLink1)
        Me.WP.Controls.Add(Me.Formats)
        Me.WP.Controls.Add(Me.BUDGETCHECK)
        Me.WP.Controls.Add(Me.KryptonBorderEdge2)
        Me.WP.Controls.Add(Me.KryptonBorderEdge1)
        Me.WP.Controls.Add(Me.QueryLink3)
        Me.WP.Controls.Add(Me.PrimaryBudgetTextBox)
        Me.WP.Controls.Add(Me.QueryLink1)
        Me.WP.Controls.Add(Me.cbThousandSeperator)
        Me.WP.Controls.Add(Me.THOUSANDSEPERATOR)
        Me.WP.Controls.Add(Me.DECIMALSEPERATOR)
        Me.WP.Controls.Add(Me.DATEFORMAT)
        Me.WP.Controls.Add(Me.PB)
        Me.WP.Controls.Add(Me.LA)
        Me.WP.Controls.Add(Me.DECIMALPLACES)
        Me.WP.Controls.Add(Me.cbDecimalSeperator)
        Me.WP.Controls.Add(Me.PrimaryBudget)
        Me.WP.Controls.Add(Me.BACKUPFILEDRIVE)
        Me.WP.Controls.Add(Me.DAG)
        Me.WP.Controls.Add(Me.cbDateFormat)
        Me.WP.Controls.Add(Me.DESCRIPTN)
        Me.WP.Controls.Add(Me.DBID)
        Me.WP.Controls.Add(Me.key)
        Me.WP.Controls.Add(Me.DescriptionTextBox)
        Me.WP.Controls.Add(Me.DataAccessGroupTextBox)
        Me.WP.Controls.Add(Me.BackupFileDriveTextBox)
        Me.WP.Controls.Add(Me.NDecimalPlaces)
        Me.WP.Controls.Add(Me.DecimalPlacesTextBox)
        Me.WP.Size = New System.Drawing.Size(867, 480)
        '
        'Part
        '
        Me.Part.Size = New System.Drawing.Size(869, 562)
        Me.Part.ValuesPrimary.Description = ""
        Me.Part.ValuesPrimary.Heading = "Heading"
        Me.Part.ValuesPrimary.Image = CType(resources.GetObject("Part.ValuesPrimary.Image"), System.Drawing.Image)
        Me.Part.ValuesPrimary.ImageTransparentColor = System.Drawing.Color.White
        Me.Part.ValuesSecondary.Description = ""
        Me.Part.ValuesSecondary.Heading = "Description"
        Me.Part.ValuesSecondary.Image = Nothing
        '
        'btnPrevious
        '
        Me.btnPrevious.Image = CType(resources.GetObject("btnPrevious.Image"), System.Drawing.Image)
        '
        'btnNext
        '
        Me.btnNext.Image = CType(resources.GetObject("btnNext.Image"), System.Drawing.Image)
        '
        'btnQuery
        '
        Me.btnQuery.Image = CType(resources.GetObject("btnQuery.Image"), System.Drawing.Image)
        '
        'DBBindingSource
        '
        Me.DBBindingSource.DataSource = GetType(CYTERIA.BO.PS.DB)
        '
        'DbIdTextBox
        '
        Me.DbIdTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.DbIdTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.DBBindingSource, "DbId", True))
        Me.DbIdTextBox.Location = New System.Drawing.Point(2, 1)
        Me.DbIdTextBox.MaxLength = 3
        Me.DbIdTextBox.Name = "DbIdTextBox"
        Me.DbIdTextBox.Size = New System.Drawing.Size(100, 20)
        Me.DbIdTextBox.TabIndex = 1
        '
        'key
        '
        Me.key.BackColor = System.Drawing.Color.Transparent
        Me.key.Controls.Add(Me.QueryLink2)
        Me.key.Controls.Add(Me.DbIdTextBox)
        Me.key.Location = New System.Drawing.Point(230, 40)
        Me.key.Name = "key"
        Me.key.Size = New System.Drawing.Size(208, 26)
        Me.key.TabIndex = 0
        '
        'QueryLink2
        '
        Me.QueryLink2.AutoSize = True
        Me.QueryLink2.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink2.DescriptionLabel = Nothing
        Me.QueryLink2.LinkLabel = Nothing
        Me.QueryLink2.LinkSourceCode = "DB"
        Me.QueryLink2.LinkTextBox = Me.DbIdTextBox
        Me.QueryLink2.Location = New System.Drawing.Point(102, 3)
        Me.QueryLink2.Name = "QueryLink2"
        Me.QueryLink2.Prompt = ""
        Me.QueryLink2.Size = New System.Drawing.Size(24, 18)
        Me.QueryLink2.TabIndex = 10
        Me.QueryLink2.TabStop = False
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.DBBindingSource, "Description", True))
        Me.DescriptionTextBox.Location = New System.Drawing.Point(232, 72)
        Me.DescriptionTextBox.MaxLength = 30
        Me.DescriptionTextBox.Name = "DescriptionTextBox"
        Me.DescriptionTextBox.Size = New System.Drawing.Size(314, 20)
        Me.DescriptionTextBox.TabIndex = 2
        '
        'BackupFileDriveTextBox
        '
        Me.BackupFileDriveTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.DBBindingSource, "BackupFileDrive", True))
        Me.BackupFileDriveTextBox.Location = New System.Drawing.Point(232, 124)
        Me.BackupFileDriveTextBox.Name = "BackupFileDriveTextBox"
        Me.BackupFileDriveTextBox.Size = New System.Drawing.Size(434, 20)
        Me.BackupFileDriveTextBox.TabIndex = 4
        '
        'DataAccessGroupTextBox
        '
        Me.DataAccessGroupTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.DataAccessGroupTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.DBBindingSource, "DataAccessGroup", True))
        Me.DataAccessGroupTextBox.Location = New System.Drawing.Point(232, 98)
        Me.DataAccessGroupTextBox.MaxLength = 5
        Me.DataAccessGroupTextBox.Name = "DataAccessGroupTextBox"
        Me.DataAccessGroupTextBox.Size = New System.Drawing.Size(100, 20)
        Me.DataAccessGroupTextBox.TabIndex = 3
        '
        'DecimalPlacesTextBox
        '
        Me.DecimalPlacesTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.DecimalPlacesTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.DBBindingSource, "DecimalPlaces", True))
        Me.DecimalPlacesTextBox.Location = New System.Drawing.Point(725, 318)
        Me.DecimalPlacesTextBox.MaxLength = 1
        Me.DecimalPlacesTextBox.Name = "DecimalPlacesTextBox"
        Me.DecimalPlacesTextBox.Size = New System.Drawing.Size(70, 20)
        Me.DecimalPlacesTextBox.TabIndex = 7
        '
        'DBID
        '
        Me.DBID.Location = New System.Drawing.Point(53, 40)
        Me.DBID.Name = "DBID"
        Me.DBID.Size = New System.Drawing.Size(86, 19)
        Me.DBID.TabIndex = 0
        Me.DBID.TabStop = False
        Me.DBID.Text = "Database Code"
        Me.DBID.Values.ExtraText = ""
        Me.DBID.Values.Image = Nothing
        Me.DBID.Values.Text = "Database Code"
        '
        'DESCRIPTN
        '
        Me.DESCRIPTN.Location = New System.Drawing.Point(53, 73)
        Me.DESCRIPTN.Name = "DESCRIPTN"
        Me.DESCRIPTN.Size = New System.Drawing.Size(67, 19)
        Me.DESCRIPTN.TabIndex = 0
        Me.DESCRIPTN.TabStop = False
        Me.DESCRIPTN.Text = "Description"
        Me.DESCRIPTN.Values.ExtraText = ""
        Me.DESCRIPTN.Values.Image = Nothing
        Me.DESCRIPTN.Values.Text = "Description"
        '
        'DAG
        '
        Me.DAG.Location = New System.Drawing.Point(53, 99)
        Me.DAG.Name = "DAG"
        Me.DAG.Size = New System.Drawing.Size(104, 19)
        Me.DAG.TabIndex = 0
        Me.DAG.TabStop = False
        Me.DAG.Text = "Data Access Group"
        Me.DAG.Values.ExtraText = ""
        Me.DAG.Values.Image = Nothing
        Me.DAG.Values.Text = "Data Access Group"
        '
        'BACKUPFILEDRIVE
        '
        Me.BACKUPFILEDRIVE.Location = New System.Drawing.Point(53, 125)
        Me.BACKUPFILEDRIVE.Name = "BACKUPFILEDRIVE"
        Me.BACKUPFILEDRIVE.Size = New System.Drawing.Size(80, 19)
        Me.BACKUPFILEDRIVE.TabIndex = 0
        Me.BACKUPFILEDRIVE.TabStop = False
        Me.BACKUPFILEDRIVE.Text = "Back Up Drive"
        Me.BACKUPFILEDRIVE.Values.ExtraText = ""
        Me.BACKUPFILEDRIVE.Values.Image = Nothing
        Me.BACKUPFILEDRIVE.Values.Text = "Back Up Drive"
        '
        'DECIMALPLACES
        '
        Me.DECIMALPLACES.Location = New System.Drawing.Point(415, 287)
        Me.DECIMALPLACES.Name = "DECIMALPLACES"
        Me.DECIMALPLACES.Size = New System.Drawing.Size(84, 19)
        Me.DECIMALPLACES.TabIndex = 0
        Me.DECIMALPLACES.TabStop = False
        Me.DECIMALPLACES.Text = "Decimal Places"
        Me.DECIMALPLACES.Values.ExtraText = ""
        Me.DECIMALPLACES.Values.Image = Nothing
        Me.DECIMALPLACES.Values.Text = "Decimal Places"
        '
        'DATEFORMAT
        '
        Me.DATEFORMAT.Location = New System.Drawing.Point(415, 258)
        Me.DATEFORMAT.Name = "DATEFORMAT"
        Me.DATEFORMAT.Size = New System.Drawing.Size(72, 19)
        Me.DATEFORMAT.TabIndex = 0
        Me.DATEFORMAT.TabStop = False
        Me.DATEFORMAT.Text = "Date Format"
        Me.DATEFORMAT.Values.ExtraText = ""
        Me.DATEFORMAT.Values.Image = Nothing
        Me.DATEFORMAT.Values.Text = "Date Format"
        '
        'DECIMALSEPERATOR
        '
        Me.DECIMALSEPERATOR.Location = New System.Drawing.Point(415, 389)
        Me.DECIMALSEPERATOR.Name = "DECIMALSEPERATOR"
        Me.DECIMALSEPERATOR.Size = New System.Drawing.Size(102, 19)
        Me.DECIMALSEPERATOR.TabIndex = 0
        Me.DECIMALSEPERATOR.TabStop = False
        Me.DECIMALSEPERATOR.Text = "Decimal Seperator"
        Me.DECIMALSEPERATOR.Values.ExtraText = ""
        Me.DECIMALSEPERATOR.Values.Image = Nothing
        Me.DECIMALSEPERATOR.Values.Text = "Decimal Seperator"
        '
        'THOUSANDSEPERATOR
        '
        Me.THOUSANDSEPERATOR.Location = New System.Drawing.Point(415, 415)
        Me.THOUSANDSEPERATOR.Name = "THOUSANDSEPERATOR"
        Me.THOUSANDSEPERATOR.Size = New System.Drawing.Size(110, 19)
        Me.THOUSANDSEPERATOR.TabIndex = 0
        Me.THOUSANDSEPERATOR.TabStop = False
        Me.THOUSANDSEPERATOR.Text = "Thousand Seperator"
        Me.THOUSANDSEPERATOR.Values.ExtraText = ""
        Me.THOUSANDSEPERATOR.Values.Image = Nothing
        Me.THOUSANDSEPERATOR.Values.Text = "Thousand Seperator"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.DataSource = Me.DBBindingSource
        '
        'cbDateFormat
        '
        Me.cbDateFormat.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.DBBindingSource, "DateFormat", True))
        Me.cbDateFormat.FormattingEnabled = True
        Me.cbDateFormat.Items.AddRange(New Object() {"A", "B", "C"})
        Me.cbDateFormat.Location = New System.Drawing.Point(724, 258)
        Me.cbDateFormat.Name = "cbDateFormat"
        Me.cbDateFormat.Size = New System.Drawing.Size(70, 21)
        Me.cbDateFormat.TabIndex = 6
        '
        'cbDecimalSeperator
        '
        Me.cbDecimalSeperator.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.DBBindingSource, "DecimalSeparator", True))
        Me.cbDecimalSeperator.FormattingEnabled = True
        Me.cbDecimalSeperator.Items.AddRange(New Object() {"", ".", ","})
        Me.cbDecimalSeperator.Location = New System.Drawing.Point(724, 387)
        Me.cbDecimalSeperator.Name = "cbDecimalSeperator"
        Me.cbDecimalSeperator.Size = New System.Drawing.Size(70, 21)
        Me.cbDecimalSeperator.TabIndex = 9
        '
        'cbThousandSeperator
        '
        Me.cbThousandSeperator.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.DBBindingSource, "ThousandSeparator", True))
        Me.cbThousandSeperator.FormattingEnabled = True
        Me.cbThousandSeperator.Items.AddRange(New Object() {"", ".", ","})
        Me.cbThousandSeperator.Location = New System.Drawing.Point(725, 415)
        Me.cbThousandSeperator.Name = "cbThousandSeperator"
        Me.cbThousandSeperator.Size = New System.Drawing.Size(70, 21)
        Me.cbThousandSeperator.TabIndex = 10
        '
        'QueryLink1
        '
        Me.QueryLink1.AutoSize = True
        Me.QueryLink1.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink1.DescriptionLabel = Nothing
        Me.QueryLink1.LinkLabel = Nothing
        Me.QueryLink1.LinkSourceCode = "DA"
        Me.QueryLink1.LinkTextBox = Me.DataAccessGroupTextBox
        Me.QueryLink1.Location = New System.Drawing.Point(332, 99)
        Me.QueryLink1.Name = "QueryLink1"
        Me.QueryLink1.Prompt = ""
        Me.QueryLink1.Size = New System.Drawing.Size(24, 18)
        Me.QueryLink1.TabIndex = 9
        Me.QueryLink1.TabStop = False
        '
        'PrimaryBudgetTextBox
        '
        Me.PrimaryBudgetTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.DBBindingSource, "PrimaryBudget", True))
        Me.PrimaryBudgetTextBox.Location = New System.Drawing.Point(232, 258)
        Me.PrimaryBudgetTextBox.Name = "PrimaryBudgetTextBox"
        Me.PrimaryBudgetTextBox.Size = New System.Drawing.Size(63, 20)
        Me.PrimaryBudgetTextBox.TabIndex = 5
        '
        'PrimaryBudget
        '
        Me.PrimaryBudget.Location = New System.Drawing.Point(53, 260)
        Me.PrimaryBudget.Name = "PrimaryBudget"
        Me.PrimaryBudget.Size = New System.Drawing.Size(87, 19)
        Me.PrimaryBudget.TabIndex = 0
        Me.PrimaryBudget.TabStop = False
        Me.PrimaryBudget.Text = "Primary Budget"
        Me.PrimaryBudget.Values.ExtraText = ""
        Me.PrimaryBudget.Values.Image = Nothing
        Me.PrimaryBudget.Values.Text = "Primary Budget"
        '
        'QueryLink3
        '
        Me.QueryLink3.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink3.DescriptionLabel = Nothing
        Me.QueryLink3.LinkLabel = Nothing
        Me.QueryLink3.LinkSourceCode = "BD"
        Me.QueryLink3.LinkTextBox = Me.PrimaryBudgetTextBox
        Me.QueryLink3.Location = New System.Drawing.Point(296, 260)
        Me.QueryLink3.Name = "QueryLink3"
        Me.QueryLink3.Prompt = ""
        Me.QueryLink3.Size = New System.Drawing.Size(22, 18)
        Me.QueryLink3.TabIndex = 19
        Me.QueryLink3.TabStop = False
        '
        'KryptonBorderEdge1
        '
        Me.KryptonBorderEdge1.Location = New System.Drawing.Point(51, 249)
        Me.KryptonBorderEdge1.Name = "KryptonBorderEdge1"
        Me.KryptonBorderEdge1.Size = New System.Drawing.Size(316, 1)
        Me.KryptonBorderEdge1.StateCommon.Color2 = System.Drawing.Color.White
        Me.KryptonBorderEdge1.StateCommon.ColorAngle = 45.0!
        Me.KryptonBorderEdge1.StateCommon.ColorStyle = ComponentFactory.Krypton.Toolkit.PaletteColorStyle.HalfCut
        Me.KryptonBorderEdge1.TabIndex = 20
        Me.KryptonBorderEdge1.Text = "KryptonBorderEdge1"
        '
        'KryptonBorderEdge2
        '
        Me.KryptonBorderEdge2.Location = New System.Drawing.Point(415, 249)
        Me.KryptonBorderEdge2.Name = "KryptonBorderEdge2"
        Me.KryptonBorderEdge2.Size = New System.Drawing.Size(316, 1)
        Me.KryptonBorderEdge2.StateCommon.Color2 = System.Drawing.Color.White
        Me.KryptonBorderEdge2.StateCommon.ColorAngle = 45.0!
        Me.KryptonBorderEdge2.StateCommon.ColorStyle = ComponentFactory.Krypton.Toolkit.PaletteColorStyle.HalfCut
        Me.KryptonBorderEdge2.TabIndex = 20
        Me.KryptonBorderEdge2.Text = "KryptonBorderEdge1"
        '
        'BUDGETCHECK
        '
        Me.BUDGETCHECK.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.BoldControl
        Me.BUDGETCHECK.Location = New System.Drawing.Point(51, 215)
        Me.BUDGETCHECK.Name = "BUDGETCHECK"
        Me.BUDGETCHECK.Size = New System.Drawing.Size(126, 28)
        Me.BUDGETCHECK.TabIndex = 21
        Me.BUDGETCHECK.Text = "Budget Check"
        Me.BUDGETCHECK.Values.ExtraText = ""
        Me.BUDGETCHECK.Values.Image = Nothing
        Me.BUDGETCHECK.Values.Text = "Budget Check"
        '
        'Formats
        '
        Me.Formats.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.BoldControl
        Me.Formats.Location = New System.Drawing.Point(415, 215)
        Me.Formats.Name = "Formats"
        Me.Formats.Size = New System.Drawing.Size(79, 28)
        Me.Formats.TabIndex = 21
        Me.Formats.Text = "Formats"
        Me.Formats.Values.ExtraText = ""
        Me.Formats.Values.Image = Nothing
        Me.Formats.Values.Text = "Formats"
        '
        'FolderLink1
        '
        Me.FolderLink1.BackColor = System.Drawing.Color.Transparent
        Me.FolderLink1.FolderTextBox = Me.BackupFileDriveTextBox
        Me.FolderLink1.LinkLabel = Me.BACKUPFILEDRIVE
        Me.FolderLink1.Location = New System.Drawing.Point(668, 125)
        Me.FolderLink1.Name = "FolderLink1"
        Me.FolderLink1.Size = New System.Drawing.Size(22, 19)
        Me.FolderLink1.TabIndex = 22
        Me.FolderLink1.TabStop = False
        '
        'NDecimalPlaces
        '
        Me.NDecimalPlaces.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.NDecimalPlaces.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.DBBindingSource, "SunbusinessDecimalPlaces", True))
        Me.NDecimalPlaces.Location = New System.Drawing.Point(725, 344)
        Me.NDecimalPlaces.MaxLength = 1
        Me.NDecimalPlaces.Name = "NDecimalPlaces"
        Me.NDecimalPlaces.Size = New System.Drawing.Size(70, 20)
        Me.NDecimalPlaces.TabIndex = 8
        '
        'LA
        '
        Me.LA.Location = New System.Drawing.Point(441, 318)
        Me.LA.Name = "LA"
        Me.LA.Size = New System.Drawing.Size(79, 19)
        Me.LA.TabIndex = 0
        Me.LA.TabStop = False
        Me.LA.Text = "Finance Value"
        Me.LA.Values.ExtraText = ""
        Me.LA.Values.Image = Nothing
        Me.LA.Values.Text = "Finance Value"
        '
        'PB
        '
        Me.PB.Location = New System.Drawing.Point(441, 345)
        Me.PB.Name = "PB"
        Me.PB.Size = New System.Drawing.Size(83, 19)
        Me.PB.TabIndex = 0
        Me.PB.TabStop = False
        Me.PB.Text = "Business Value"
        Me.PB.Values.ExtraText = ""
        Me.PB.Values.Image = Nothing
        Me.PB.Values.Text = "Business Value"
        '
        'DBUI
        '
        Me.Name = "DBUI"
        Me.Size = New System.Drawing.Size(869, 562)
        CType(Me.WP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WP.ResumeLayout(False)
        Me.WP.PerformLayout()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.Panel.ResumeLayout(False)
        Me.Part.Panel.PerformLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.ResumeLayout(False)
        CType(Me.DBBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.key.ResumeLayout(False)
        Me.key.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DescriptionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DBBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents key As System.Windows.Forms.Panel
    Friend WithEvents DbIdTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DecimalPlacesTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DataAccessGroupTextBox As System.Windows.Forms.TextBox
    Friend WithEvents BackupFileDriveTextBox As System.Windows.Forms.TextBox
    Friend WithEvents THOUSANDSEPERATOR As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents DECIMALSEPERATOR As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents DATEFORMAT As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents DECIMALPLACES As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents BACKUPFILEDRIVE As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents DAG As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents DESCRIPTN As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents DBID As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents cbDateFormat As System.Windows.Forms.ComboBox
    Friend WithEvents cbDecimalSeperator As System.Windows.Forms.ComboBox
    Friend WithEvents cbThousandSeperator As System.Windows.Forms.ComboBox
    Friend WithEvents QueryLink1 As QueryLink
    Friend WithEvents QueryLink2 As QueryLink
    Friend WithEvents QueryLink3 As QueryLink
    Friend WithEvents PrimaryBudgetTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PrimaryBudget As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonBorderEdge2 As ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
    Friend WithEvents KryptonBorderEdge1 As ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
    Friend WithEvents BUDGETCHECK As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Formats As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents FolderLink1 As velvatix.UI.FolderLink
    Friend WithEvents PB As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents LA As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents NDecimalPlaces As System.Windows.Forms.TextBox

End Class
End Namespace
