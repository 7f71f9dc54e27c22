' Holds the settings for one database code as a CSLA editable business object. Every property
' setter checks write permission and records the change, and the validation rules keep each value
' within the width of its slot in a fixed-layout record. Factory methods go through the CSLA data
' portal, which calls the DataPortal_ methods. Fetch reads one row through a select stored
' procedure. Insert and update both rewrite the raw record held in _DATA and send it to a single
' insert/update stored procedure. Inserting also runs SQL scripts from a resource list with the
' code put in place of {XXX}. Nested command objects check for references before a delete and can
' rerun the same script list, and the IGenPartObject members supply menu commands and lookups to a
' generic host.
Imports System.Text
Imports System.ComponentModel
Imports velvatix.Helper
Imports System.Data
Imports System.Data.SqlClient
Imports velvatix.Helper.Database
Imports Csla
Imports Csla.Data
Imports Csla.Validation

Namespace PS

    ''' <summary>
    ''' DB object. It inherits Csla.BusinessBase
    ''' The class is serializable
    ''' </summary>
    <Serializable()> Public Class DB
        Inherits BusinessBase(Of DB)
        Implements velvatix.Helper.IGenPartObject


#Region "Business Methods"
        ''' <summary>
        ''' Raw fixed-layout record, loaded whole from the DATA column by FetchObject and rewritten
        ''' slot by slot before each insert or update. Segments that no Str.Fill call touches keep
        ''' whatever the fetched record held. For example, offsets 134 to 241 and 248 to 462 pass
        ''' through unchanged.
        ''' </summary>
        Private _DATA As String = String.Empty

        Private Const STR_Register As String = ".Register"
        Private Const INS_TB As String = "DBA"

        ''' <summary>
        ''' Key of the object, limited to three characters by a validation rule to match its 3-wide
        ''' slot at offset 4. It is set only by DataPortal_Create, FetchObject or CloneDB, because
        ''' DbId has no setter.
        ''' </summary>
        Private _dbId As String = String.Empty
        Private _description As String = String.Empty
        ''' <summary>
        ''' Default used for new objects. The rule for DateFormat accepts only A, B, C or blank.
        ''' </summary>
        Private _dateFormat As String = "B"
        Private _referenceFileDrive As String = String.Empty
        Private _ledgerFileDrive As String = String.Empty
        Private _salesOrderFileDrive As String = String.Empty
        Private _purchaseOrderFileDrive As String = String.Empty
        Private _inventoryFileDrive As String = String.Empty
        Private _backupFileDrive As String = String.Empty
        Private _printFileDrive As String = String.Empty
        Private _referenceCreated As String = String.Empty
        Private _ledgerCreated As String = String.Empty
        Private _journalHoldCreated As String = String.Empty
        Private _budgetCreated As String = String.Empty
        Private _archiveCreated As String = String.Empty
        Private _salesOrderCreated As String = String.Empty
        Private _salesHistoryCreated As String = String.Empty
        Private _purchaseOrderCreated As String = String.Empty
        Private _purchaseHistoryCreated As String = String.Empty
        Private _movementCreated As String = String.Empty
        Private _stockCreated As String = String.Empty
        Private _multiVolumeBackup As String = String.Empty
        ''' <summary>
        ''' Default for new objects. The getter also falls back to "2" when the stored value is
        ''' blank.
        ''' </summary>
        Private _decimalPlaces As String = "2"
        ''' <summary>
        ''' Default for new objects. The getter also returns "." when the stored value is blank.
        ''' </summary>
        Private _decimalSeparator As String = "."
        ''' <summary>
        ''' Default for new objects. The getter also returns "," when the stored value is blank.
        ''' </summary>
        Private _thousandSeparator As String = ","
        Private _primaryBudget As String = String.Empty
        Private _commitmentLedger As String = String.Empty
        Private _dataAccessGroup As String = String.Empty
        Private _sunbusinessDecimalPlaces As String = String.Empty

        ''' <summary>
        ''' readonly property. Key to the DB object 
        ''' </summary>
        <DataObjectField(True, False)> _
        Public ReadOnly Property DbId() As String
            Get
                ' Also returned by GetIdValue and sent as @INS_KEY, so changing how the key is
                ' stored affects identity and persistence together.
                Return _dbId
            End Get
        End Property

        Public Property Description() As String
            Get
                Return _description
            End Get
            Set(ByVal value As String)
                ' With True as the second argument, CSLA throws when the current user may not
                ' write this property, so nothing below runs for an unauthorised caller.
                CanWriteProperty("Description", True)
                ' Null becomes empty, so the field never holds Nothing and the Equals call below
                ' cannot fail on it.
                If value Is Nothing Then value = String.Empty
                ' Assigning the same value again does nothing, so the object does not become dirty
                ' and no save is triggered by it.
                If Not _description.Equals(value) Then
                    _description = value
                    ' CSLA marks the object dirty, reruns the rules for this property and raises
                    ' PropertyChanged, so the 30-character limit is checked on every change.
                    PropertyHasChanged("Description")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The value goes into the 1-wide slot at offset 52, which is why the rule allows a single
        ''' letter A, B or C, or blank.
        ''' </summary>
        Public Property DateFormat() As String
            Get
                Return _dateFormat
            End Get
            Set(ByVal value As String)
                CanWriteProperty("DateFormat", True)
                If value Is Nothing Then value = String.Empty
                If Not _dateFormat.Equals(value) Then
                    _dateFormat = value
                    PropertyHasChanged("DateFormat")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The value goes into a 10-wide slot at offset 53. The seven drive properties take
        ''' consecutive 10-wide slots: 53, 63, 73, 83, 93, 103 and 113, ending at 122.
        ''' </summary>
        Public Property ReferenceFileDrive() As String
            Get
                Return _referenceFileDrive
            End Get
            Set(ByVal value As String)
                CanWriteProperty("ReferenceFileDrive", True)
                If value Is Nothing Then value = String.Empty
                If Not _referenceFileDrive.Equals(value) Then
                    _referenceFileDrive = value
                    PropertyHasChanged("ReferenceFileDrive")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Written to the 10-wide slot at offset 63, just after the reference drive slot (53 + 10 =
        ''' 63).
        ''' </summary>
        Public Property LedgerFileDrive() As String
            Get
                Return _ledgerFileDrive
            End Get
            Set(ByVal value As String)
                CanWriteProperty("LedgerFileDrive", True)
                If value Is Nothing Then value = String.Empty
                If Not _ledgerFileDrive.Equals(value) Then
                    _ledgerFileDrive = value
                    PropertyHasChanged("LedgerFileDrive")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Written to the 10-wide slot at offset 73.
        ''' </summary>
        Public Property SalesOrderFileDrive() As String
            Get
                Return _salesOrderFileDrive
            End Get
            Set(ByVal value As String)
                CanWriteProperty("SalesOrderFileDrive", True)
                If value Is Nothing Then value = String.Empty
                If Not _salesOrderFileDrive.Equals(value) Then
                    _salesOrderFileDrive = value
                    PropertyHasChanged("SalesOrderFileDrive")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Written to the 10-wide slot at offset 83.
        ''' </summary>
        Public Property PurchaseOrderFileDrive() As String
            Get
                Return _purchaseOrderFileDrive
            End Get
            Set(ByVal value As String)
                CanWriteProperty("PurchaseOrderFileDrive", True)
                If value Is Nothing Then value = String.Empty
                If Not _purchaseOrderFileDrive.Equals(value) Then
                    _purchaseOrderFileDrive = value
                    PropertyHasChanged("PurchaseOrderFileDrive")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Written to the 10-wide slot at offset 93.
        ''' </summary>
        Public Property InventoryFileDrive() As String
            Get
                Return _inventoryFileDrive
            End Get
            Set(ByVal value As String)
                CanWriteProperty("InventoryFileDrive", True)
                If value Is Nothing Then value = String.Empty
                If Not _inventoryFileDrive.Equals(value) Then
                    _inventoryFileDrive = value
                    PropertyHasChanged("InventoryFileDrive")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Written to the 10-wide slot at offset 103.
        ''' </summary>
        Public Property BackupFileDrive() As String
            Get
                Return _backupFileDrive
            End Get
            Set(ByVal value As String)
                CanWriteProperty("BackupFileDrive", True)
                If value Is Nothing Then value = String.Empty
                If Not _backupFileDrive.Equals(value) Then
                    _backupFileDrive = value
                    PropertyHasChanged("BackupFileDrive")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Written to the 10-wide slot at offset 113, the last drive slot before the one-character
        ''' flags start at 123 (113 + 10).
        ''' </summary>
        Public Property PrintFileDrive() As String
            Get
                Return _printFileDrive
            End Get
            Set(ByVal value As String)
                CanWriteProperty("PrintFileDrive", True)
                If value Is Nothing Then value = String.Empty
                If Not _printFileDrive.Equals(value) Then
                    _printFileDrive = value
                    PropertyHasChanged("PrintFileDrive")
                End If
            End Set
        End Property

        ''' <summary>
        ''' First of eleven one-character flags written to consecutive offsets 123 to 133. This one
        ''' uses offset 123.
        ''' </summary>
        Public Property ReferenceCreated() As String
            Get
                Return _referenceCreated
            End Get
            Set(ByVal value As String)
                CanWriteProperty("ReferenceCreated", True)
                If value Is Nothing Then value = String.Empty
                If Not _referenceCreated.Equals(value) Then
                    _referenceCreated = value
                    PropertyHasChanged("ReferenceCreated")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Flag written at offset 124.
        ''' </summary>
        Public Property LedgerCreated() As String
            Get
                Return _ledgerCreated
            End Get
            Set(ByVal value As String)
                CanWriteProperty("LedgerCreated", True)
                If value Is Nothing Then value = String.Empty
                If Not _ledgerCreated.Equals(value) Then
                    _ledgerCreated = value
                    PropertyHasChanged("LedgerCreated")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Flag written at offset 125.
        ''' </summary>
        Public Property JournalHoldCreated() As String
            Get
                Return _journalHoldCreated
            End Get
            Set(ByVal value As String)
                CanWriteProperty("JournalHoldCreated", True)
                If value Is Nothing Then value = String.Empty
                If Not _journalHoldCreated.Equals(value) Then
                    _journalHoldCreated = value
                    PropertyHasChanged("JournalHoldCreated")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Flag written at offset 126.
        ''' </summary>
        Public Property BudgetCreated() As String
            Get
                Return _budgetCreated
            End Get
            Set(ByVal value As String)
                CanWriteProperty("BudgetCreated", True)
                If value Is Nothing Then value = String.Empty
                If Not _budgetCreated.Equals(value) Then
                    _budgetCreated = value
                    PropertyHasChanged("BudgetCreated")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Flag written at offset 127.
        ''' </summary>
        Public Property ArchiveCreated() As String
            Get
                Return _archiveCreated
            End Get
            Set(ByVal value As String)
                CanWriteProperty("ArchiveCreated", True)
                If value Is Nothing Then value = String.Empty
                If Not _archiveCreated.Equals(value) Then
                    _archiveCreated = value
                    PropertyHasChanged("ArchiveCreated")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Flag written at offset 128.
        ''' </summary>
        Public Property SalesOrderCreated() As String
            Get
                Return _salesOrderCreated
            End Get
            Set(ByVal value As String)
                CanWriteProperty("SalesOrderCreated", True)
                If value Is Nothing Then value = String.Empty
                If Not _salesOrderCreated.Equals(value) Then
                    _salesOrderCreated = value
                    PropertyHasChanged("SalesOrderCreated")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Flag written at offset 129.
        ''' </summary>
        Public Property SalesHistoryCreated() As String
            Get
                Return _salesHistoryCreated
            End Get
            Set(ByVal value As String)
                CanWriteProperty("SalesHistoryCreated", True)
                If value Is Nothing Then value = String.Empty
                If Not _salesHistoryCreated.Equals(value) Then
                    _salesHistoryCreated = value
                    PropertyHasChanged("SalesHistoryCreated")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Flag written at offset 130.
        ''' </summary>
        Public Property PurchaseOrderCreated() As String
            Get
                Return _purchaseOrderCreated
            End Get
            Set(ByVal value As String)
                CanWriteProperty("PurchaseOrderCreated", True)
                If value Is Nothing Then value = String.Empty
                If Not _purchaseOrderCreated.Equals(value) Then
                    _purchaseOrderCreated = value
                    PropertyHasChanged("PurchaseOrderCreated")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Flag written at offset 131.
        ''' </summary>
        Public Property PurchaseHistoryCreated() As String
            Get
                Return _purchaseHistoryCreated
            End Get
            Set(ByVal value As String)
                CanWriteProperty("PurchaseHistoryCreated", True)
                If value Is Nothing Then value = String.Empty
                If Not _purchaseHistoryCreated.Equals(value) Then
                    _purchaseHistoryCreated = value
                    PropertyHasChanged("PurchaseHistoryCreated")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Flag written at offset 132.
        ''' </summary>
        Public Property MovementCreated() As String
            Get
                Return _movementCreated
            End Get
            Set(ByVal value As String)
                CanWriteProperty("MovementCreated", True)
                If value Is Nothing Then value = String.Empty
                If Not _movementCreated.Equals(value) Then
                    _movementCreated = value
                    PropertyHasChanged("MovementCreated")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Last flag in the block, written at offset 133.
        ''' </summary>
        Public Property StockCreated() As String
            Get
                Return _stockCreated
            End Get
            Set(ByVal value As String)
                CanWriteProperty("StockCreated", True)
                If value Is Nothing Then value = String.Empty
                If Not _stockCreated.Equals(value) Then
                    _stockCreated = value
                    PropertyHasChanged("StockCreated")
                End If
            End Set
        End Property

        ''' <summary>
        ''' One character at offset 242, the start of a second block of one-character settings that
        ''' runs to offset 247.
        ''' </summary>
        Public Property MultiVolumeBackup() As String
            Get
                Return _multiVolumeBackup
            End Get
            Set(ByVal value As String)
                CanWriteProperty("MultiVolumeBackup", True)
                If value Is Nothing Then value = String.Empty
                If Not _multiVolumeBackup.Equals(value) Then
                    _multiVolumeBackup = value
                    PropertyHasChanged("MultiVolumeBackup")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Stored as text in a 1-wide slot at offset 243. The rule allows one digit or blank.
        ''' </summary>
        Public Property DecimalPlaces() As String
            Get
                ' Blank or whitespace reads as the default "2", so callers always get a number of
                ' places.
                If String.IsNullOrEmpty(_decimalPlaces.Trim) Then
                    Return "2"
                Else
                    ' The value passes through CInt and back to String because the property is
                    ' typed String. For example, "3" becomes 3 and is returned as "3".
                    Return CInt(_decimalPlaces)
                End If
            End Get
            Set(ByVal value As String)
                CanWriteProperty("DecimalPlaces", True)
                ' Null and empty both become empty, and the getter then reports "2".
                If String.IsNullOrEmpty(value) Then value = String.Empty
                If Not _decimalPlaces.Equals(value) Then
                    _decimalPlaces = value
                    PropertyHasChanged("DecimalPlaces")
                End If
            End Set
        End Property

        Public Property DecimalSeparator() As String
            Get
                ' A blank stored value reads as ".", while the field itself stays blank and is
                ' written blank into offset 244.
                If String.IsNullOrEmpty(_decimalSeparator.Trim) Then
                    Return "."
                Else
                    Return _decimalSeparator
                End If
            End Get
            Set(ByVal value As String)
                CanWriteProperty("DecimalSeparator", True)
                If value Is Nothing Then value = String.Empty
                If Not _decimalSeparator.Equals(value) Then
                    _decimalSeparator = value
                    PropertyHasChanged("DecimalSeparator")
                End If
            End Set
        End Property

        Public Property ThousandSeparator() As String
            Get
                ' A blank stored value reads as ",", while the field itself stays blank when
                ' written to offset 245.
                If String.IsNullOrEmpty(_thousandSeparator.Trim) Then
                    Return ","
                Else
                    Return _thousandSeparator
                End If
            End Get
            Set(ByVal value As String)
                CanWriteProperty("ThousandSeparator", True)
                If value Is Nothing Then value = String.Empty
                If Not _thousandSeparator.Equals(value) Then
                    _thousandSeparator = value
                    PropertyHasChanged("ThousandSeparator")
                End If
            End Set
        End Property

        ''' <summary>
        ''' One character at offset 246. The rule allows a single letter from B to K, or blank.
        ''' </summary>
        Public Property PrimaryBudget() As String
            Get
                Return _primaryBudget
            End Get
            Set(ByVal value As String)
                CanWriteProperty("PrimaryBudget", True)
                If value Is Nothing Then value = String.Empty
                If Not _primaryBudget.Equals(value) Then
                    _primaryBudget = value
                    PropertyHasChanged("PrimaryBudget")
                End If
            End Set
        End Property

        ''' <summary>
        ''' One character at offset 247. Like PrimaryBudget, it accepts B to K or blank.
        ''' </summary>
        Public Property CommitmentLedger() As String
            Get
                Return _commitmentLedger
            End Get
            Set(ByVal value As String)
                CanWriteProperty("CommitmentLedger", True)
                If value Is Nothing Then value = String.Empty
                If Not _commitmentLedger.Equals(value) Then
                    _commitmentLedger = value
                    PropertyHasChanged("CommitmentLedger")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Written to the 5-wide slot at offset 463, which matches the 5-character limit in the
        ''' rules.
        ''' </summary>
        Public Property DataAccessGroup() As String
            Get
                Return _dataAccessGroup
            End Get
            Set(ByVal value As String)
                CanWriteProperty("DataAccessGroup", True)
                If value Is Nothing Then value = String.Empty
                If Not _dataAccessGroup.Equals(value) Then
                    _dataAccessGroup = value
                    PropertyHasChanged("DataAccessGroup")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Written to the 1-wide slot at offset 468. It accepts one digit or blank and, unlike
        ''' DecimalPlaces, has no default when read.
        ''' </summary>
        Public Property SunbusinessDecimalPlaces() As String
            Get
                Return _sunbusinessDecimalPlaces
            End Get
            Set(ByVal value As String)
                CanWriteProperty("SunbusinessDecimalPlaces", True)
                If value Is Nothing Then value = String.Empty
                If Not _sunbusinessDecimalPlaces.Equals(value) Then
                    _sunbusinessDecimalPlaces = value
                    PropertyHasChanged("SunbusinessDecimalPlaces")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Returns DB ID.
        ''' </summary>
        ''' <returns>The DB's ID.</returns>
        Protected Overrides Function GetIdValue() As Object

            ' CSLA uses this value as the object's identity, so two DB objects with the same DbId
            ' are treated as the same object.
            Return _dbId

        End Function


#End Region

#Region "More Validation Rules"

        ''' <summary>
        ''' Each rule keeps a value within the width of its slot in _DATA. Max-length rules cover
        ''' the multi-character fields, and single-character regex rules cover the one-wide ones.
        ''' Blank is accepted everywhere through the ^\s*$ alternative.
        ''' </summary>
        Private Sub AddSharedCommonRules()


            ' A three-character limit matches the 3-wide key slot at offset 4. For example, "ABCD"
            ' breaks this rule and makes the object invalid.
            ValidationRules.AddRule(AddressOf CommonRules.StringMaxLength, _
                New CommonRules.MaxLengthRuleArgs("DbId", 3))

            ValidationRules.AddRule(AddressOf CommonRules.StringMaxLength, _
                New CommonRules.MaxLengthRuleArgs("Description", 30))

            ' Matches exactly one of A, B or C, or an empty or all-whitespace string. For example,
            ' "B" passes, while "BB" and "D" fail.
            ValidationRules.AddRule(AddressOf CommonRules.RegExMatch, _
                New CommonRules.RegExRuleArgs("DateFormat", "^[ABC]$|^\s*$"))

            ' A single digit from 0 to 9, or blank. For example, "12" fails, so the value always
            ' fits its one-character slot.
            ValidationRules.AddRule(AddressOf CommonRules.RegExMatch, _
                New CommonRules.RegExRuleArgs("DecimalPlaces", "^[0-9]$|^\s*$"))

            ' Only a comma or a full stop, or blank. The same pattern is used for
            ' ThousandSeparator below.
            ValidationRules.AddRule(AddressOf CommonRules.RegExMatch, _
                New CommonRules.RegExRuleArgs("DecimalSeparator", "^[\,\.]$|^\s*$"))

            ValidationRules.AddRule(AddressOf CommonRules.RegExMatch, _
                New CommonRules.RegExRuleArgs("ThousandSeparator", "^[\,\.]$|^\s*$"))

            ' One letter in the range B to K, or blank. For example, "A" and "L" both fail.
            ValidationRules.AddRule(AddressOf CommonRules.RegExMatch, _
                New CommonRules.RegExRuleArgs("PrimaryBudget", "^[B-K]$|^\s*$"))

            ValidationRules.AddRule(AddressOf CommonRules.RegExMatch, _
                New CommonRules.RegExRuleArgs("CommitmentLedger", "^[B-K]$|^\s*$"))

            ' Five characters at most, the width of the slot at offset 463.
            ValidationRules.AddRule(AddressOf CommonRules.StringMaxLength, _
                New CommonRules.MaxLengthRuleArgs("DataAccessGroup", 5))

            ' Same single-digit-or-blank pattern as DecimalPlaces.
            ValidationRules.AddRule(AddressOf CommonRules.RegExMatch, _
                New CommonRules.RegExRuleArgs("SunbusinessDecimalPlaces", "^[0-9]$|^\s*$"))


        End Sub
        ''' <summary>
        ''' Called by CSLA so you can add your business rules.
        ''' </summary>
        Protected Overrides Sub AddBusinessRules()
            'Validation Rules
            Call AddSharedCommonRules()

            ' The base class is called after the rules above are added, so rules it registers are
            ' added to the same list.
            MyBase.AddBusinessRules()

        End Sub
#End Region

#Region " Factory Methods "

        ''' <summary>
        ''' Private, so outside code must create objects through the shared factory methods below.
        ''' </summary>
        Private Sub New()
            ' Require use of factory methods

        End Sub


        ''' <summary>
        ''' Builds an object without going through the data portal. DataPortal_Create and its rule
        ''' check do not run, and DbId stays empty.
        ''' </summary>
        Public Shared Function BlankDB() As DB

            Return New DB()

        End Function

        ''' <summary>
        ''' Goes to DataPortal_Create through the data portal, which sets the key and checks the
        ''' rules.
        ''' </summary>
        Public Shared Function NewDB(ByVal dbId As String) As DB

            Return DataPortal.Create(Of DB)(New Criteria(dbId))

        End Function


        ''' <summary>
        ''' Same result as NewDB, under the name the generic host expects.
        ''' </summary>
        Public Shared Function NewBO(ByVal dbId As String) As DB

            Return NewDB(dbId)

        End Function

        ''' <summary>
        ''' Goes to DataPortal_Fetch, which loads the row for this key.
        ''' </summary>
        Public Shared Function GetDB(ByVal dbId As String) As DB

            Return DataPortal.Fetch(Of DB)(New Criteria(dbId))

        End Function

        ''' <summary>
        ''' Follows the same fetch path as GetDB.
        ''' </summary>
        Public Shared Function SysGetDB(ByVal dbId As String) As DB

            Return DataPortal.Fetch(Of DB)(New Criteria(dbId))

        End Function

        ''' <summary>
        ''' Same result as GetDB, under the name the generic host expects.
        ''' </summary>
        Public Shared Function GetBO(ByVal dbId As String) As DB

            Return GetDB(dbId)

        End Function

        ''' <summary>
        ''' Runs the reference check first. If any reference script finds rows, the check throws and
        ''' the delete is never sent.
        ''' </summary>
        Public Shared Sub DeleteDB(ByVal dbId As String)

            ReferenceCheck(dbId)

            DataPortal.Delete(New Criteria(dbId))

        End Sub

#End Region

#Region " Additional Factory Methods "

        ''' <summary>
        ''' CSLA's base Save sends the object to DataPortal_Insert when it is new and to
        ''' DataPortal_Update otherwise, and it throws if validation rules are broken.
        ''' </summary>
        Public Overloads Overrides Function Save() As DB

            ' CD.SetGlobalParameters is called before every save, ahead of any database work.
            CD.SetGlobalParameters("")
            Return MyBase.Save()

        End Function

        ''' <summary>
        ''' Copies this object under a new key so that saving the copy inserts a new record.
        ''' </summary>
        Public Function CloneDB(ByVal CloningCode As String) As DB

            ' CSLA's Clone makes a serialized deep copy, so the copy also carries _DATA and its
            ' untouched segments.
            Dim dsc = MyBase.Clone()

            ' The copy gets the new key directly, because DbId has no setter.
            dsc._dbId = CloningCode

            ' Marked new so Save sends the copy to DataPortal_Insert, and InitiateBE then runs for
            ' the new code.
            dsc.MarkNew()

            ' Rules are checked again so a new key longer than three characters shows up as a
            ' broken rule before saving.
            dsc.ValidationRules.CheckRules()

            Return dsc

        End Function

#End Region

#Region " Data Access Methods "

        ''' <summary>
        ''' RunLocal makes CSLA run this on the calling side without a trip to a remote data portal.
        ''' Only the key is set, and all other fields keep their initial values.
        ''' </summary>
        <RunLocal()> _
        Private Overloads Sub DataPortal_Create(ByVal criteria As Criteria)

            'Values assignment and all other actions to be perform before openning the window 
            'like default values for properties, etc. come here
            _dbId = criteria.DbId
            ''Validation Rules
            ValidationRules.CheckRules()

        End Sub


        ''' <summary>
        ''' The connection is opened here and closed by Using when the fetch returns or throws.
        ''' </summary>
        Private Overloads Sub DataPortal_Fetch(ByVal criteria As Criteria)

            Using CN As New SqlConnection(Database.LanletecConnection)
                CN.Open()

                ExecuteFetch(CN, criteria)

            End Using

        End Sub

        ''' <summary>
        ''' Reads through the select procedure with the key as its only parameter, then loads
        ''' fields, checks rules and loads children, in that order.
        ''' </summary>
        Private Overloads Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As Criteria)
            'fetching values from database, if any, and assigning to properties assuming values
            'found with database tables

            Using cm As SqlCommand = cn.CreateCommand
                cm.CommandType = CommandType.StoredProcedure
                cm.CommandText = "velvatix_DB_Select"

                'here parameters to be filter values are passed
                cm.Parameters.AddWithValue("@DB_ID", criteria.DbId)


                'Once filtered values get filtered in a CSLA data class "SafeDataReader" 
                'It's safer than default data reader class provided by DotNet

                Using dr As New SafeDataReader(cm.ExecuteReader)
                    ' FetchObject reads a single row and ignores any further rows.
                    FetchObject(dr)

                    ''Validation Rules
                    ValidationRules.CheckRules()

                    ' FetchChildren has an empty body and is called after the rules are checked.
                    FetchChildren(dr)
                End Using

            End Using

        End Sub


        '*****************************************************
        '*
        '* Strongly hard coded method
        '* It knows what properties to expect in the data reader
        '* and what data type to expect
        '*
        '*****************************************************
        Private Overloads Sub FetchObject(ByVal dr As SafeDataReader)
            'This object initialized once as SafeDataReader gets initialise
            'using "using" statement at its owner method. check ExecuteFetch method
            'above

            'move the reader to the first row found
            'it's not required in for each statement
            dr.Read()


            'Assigining values traced found in data base to the properties of the class 

            _dbId = dr.GetString("DB_ID").Trim
            ' Every column is trimmed, so padding in the stored values does not make the object
            ' dirty or fail the length and regex rules.
            _description = dr.GetString("Description").Trim
            _dateFormat = dr.GetString("Date_Format").Trim
            _referenceFileDrive = dr.GetString("Reference_File_Drive").Trim
            _ledgerFileDrive = dr.GetString("Ledger_File_Drive").Trim
            _salesOrderFileDrive = dr.GetString("Sales_Order_File_Drive").Trim
            _purchaseOrderFileDrive = dr.GetString("Purchase_Order_File_Drive").Trim
            _inventoryFileDrive = dr.GetString("Inventory_File_Drive").Trim
            _backupFileDrive = dr.GetString("Backup_File_Drive").Trim
            _printFileDrive = dr.GetString("Print_File_Drive").Trim
            _referenceCreated = dr.GetString("Reference_Created").Trim
            _ledgerCreated = dr.GetString("Ledger_Created").Trim
            _journalHoldCreated = dr.GetString("Journal_Hold_Created").Trim
            _budgetCreated = dr.GetString("Budget_Created").Trim
            _archiveCreated = dr.GetString("Archive_Created").Trim
            _salesOrderCreated = dr.GetString("Sales_Order_Created").Trim
            _salesHistoryCreated = dr.GetString("Sales_History_Created").Trim
            _purchaseOrderCreated = dr.GetString("Purchase_Order_Created").Trim
            _purchaseHistoryCreated = dr.GetString("Purchase_History_Created").Trim
            _movementCreated = dr.GetString("Movement_Created").Trim
            _stockCreated = dr.GetString("Stock_Created").Trim
            _multiVolumeBackup = dr.GetString("Multi_Volume_Backup").Trim
            _decimalPlaces = dr.GetString("Decimal_Places").Trim
            _decimalSeparator = dr.GetString("Decimal_Separator").Trim
            _thousandSeparator = dr.GetString("Thousand_Separator").Trim
            _primaryBudget = dr.GetString("Primary_Budget").Trim
            _commitmentLedger = dr.GetString("Commitment_Ledger").Trim
            _dataAccessGroup = dr.GetString("Data_Access_Group").Trim
            _sunbusinessDecimalPlaces = dr.GetString("SunBusiness_Decimal_Places").Trim
            ' The whole raw record is kept so that insert and update can rewrite only the known
            ' slots.
            _DATA = dr.GetString("DATA").Trim
        End Sub

        ''' <summary>
        ''' Left empty. DB has no child objects loaded from the reader.
        ''' </summary>
        Private Overloads Sub FetchChildren(ByVal dr As SafeDataReader)
        End Sub


        ''' <summary>
        ''' Both steps share one open connection, and the record is written before the scripts run.
        ''' </summary>
        Protected Overrides Sub DataPortal_Insert()

            Using CN As New SqlConnection(Database.LanletecConnection)

                CN.Open()
                ' Writes the record through the insert/update procedure.
                ExecuteInsert(CN)
                ' Then runs the resource scripts for the new code. Failures inside it are ignored,
                ' so a failed script does not undo the insert.
                InitiateBE(CN)

            End Using

        End Sub

        ''' <summary>
        ''' Sends the table tag, the key and the rebuilt record to the insert/update procedure.
        ''' </summary>
        Private Overloads Sub ExecuteInsert(ByVal cn As SqlConnection)
            'insert DB values to appropriate tables

            Using cm As SqlCommand = cn.CreateCommand
                cm.CommandType = CommandType.StoredProcedure
                cm.CommandText = "velvatix_SSINSTAL_InsertUpdate"
                'Add insert parameters to be pass to the stored procedures
                AddInsertParameters(cm)

                ' Any exception from the procedure passes up through the data portal to Save.
                cm.ExecuteNonQuery()
            End Using

        End Sub

        ''' <summary>
        ''' Insert and update write the same layout in two places, so any change to an offset or
        ''' width must be made in AddUpdateParameters too.
        ''' </summary>
        Private Overloads Sub AddInsertParameters(ByVal cm As SqlCommand)

            ' The table tag and the key are sent separately as well as being written inside the
            ' record.
            cm.Parameters.AddWithValue("@INS_TB", INS_TB)
            cm.Parameters.AddWithValue("@INS_KEY", _dbId)
            ' Each Str.Fill call gets the record, an offset, a width and a value. Here the 3-wide
            ' table tag goes at offset 1 and the 3-wide key at offset 4.
            Str.Fill(_DATA, 1, 3, INS_TB)
            Str.Fill(_DATA, 4, 3, _dbId)
            ' Today's date is written at offset 13, width 8, on every save, whatever date the
            ' fetched record held.
            Str.Fill(_DATA, 13, 8, New velvatix.Helper.SmartDate(Today).DBValue)
            ' Description fills offsets 22 to 51 (22 + 30 = 52), so DateFormat follows immediately
            ' at 52.
            Str.Fill(_DATA, 22, 30, _description)
            Str.Fill(_DATA, 52, 1, _dateFormat)
            ' The drive slots begin right after the one-character date format (52 + 1 = 53).
            Str.Fill(_DATA, 53, 10, _referenceFileDrive)
            Str.Fill(_DATA, 63, 10, _ledgerFileDrive)
            Str.Fill(_DATA, 73, 10, _salesOrderFileDrive)
            Str.Fill(_DATA, 83, 10, _purchaseOrderFileDrive)
            Str.Fill(_DATA, 93, 10, _inventoryFileDrive)
            Str.Fill(_DATA, 103, 10, _backupFileDrive)
            Str.Fill(_DATA, 113, 10, _printFileDrive)
            ' The flag block starts at 123, where the last drive slot ends (113 + 10).
            Str.Fill(_DATA, 123, 1, _referenceCreated)
            Str.Fill(_DATA, 124, 1, _ledgerCreated)
            Str.Fill(_DATA, 125, 1, _journalHoldCreated)
            Str.Fill(_DATA, 126, 1, _budgetCreated)
            Str.Fill(_DATA, 127, 1, _archiveCreated)
            Str.Fill(_DATA, 128, 1, _salesOrderCreated)
            Str.Fill(_DATA, 129, 1, _salesHistoryCreated)
            Str.Fill(_DATA, 130, 1, _purchaseOrderCreated)
            Str.Fill(_DATA, 131, 1, _purchaseHistoryCreated)
            Str.Fill(_DATA, 132, 1, _movementCreated)
            Str.Fill(_DATA, 133, 1, _stockCreated)
            ' This jumps from 133 to 242, so offsets 134 to 241 keep whatever _DATA already held.
            Str.Fill(_DATA, 242, 1, _multiVolumeBackup)
            Str.Fill(_DATA, 243, 1, _decimalPlaces)
            Str.Fill(_DATA, 244, 1, _decimalSeparator)
            Str.Fill(_DATA, 245, 1, _thousandSeparator)
            Str.Fill(_DATA, 246, 1, _primaryBudget)
            Str.Fill(_DATA, 247, 1, _commitmentLedger)
            ' This jumps from 247 to 463, so offsets 248 to 462 are carried through from the
            ' fetched record unchanged.
            Str.Fill(_DATA, 463, 5, _dataAccessGroup)
            Str.Fill(_DATA, 468, 1, _sunbusinessDecimalPlaces)

            ' The filled record is passed whole as @SUN_DATA to velvatix_SSINSTAL_InsertUpdate.
            cm.Parameters.AddWithValue("@SUN_DATA", _DATA)
        End Sub

        ''' <summary>
        ''' Returns True only for a non-empty code that, after trimming, is made only of letters,
        ''' digits and underscores. For example, "AB1" passes, while "A B" and "" fail. The callers
        ''' use it before putting the code into SQL text.
        ''' </summary>
        Private Shared Function IsSafeCode(ByVal code As String) As Boolean

            Return Not String.IsNullOrEmpty(code) AndAlso System.Text.RegularExpressions.Regex.IsMatch(code.Trim, "^[A-Za-z0-9_]+$")

        End Function

        ''' <summary>
        ''' Runs each script in the "InitiateBE" resource list with the new code put in place of
        ''' {XXX}.
        ''' </summary>
        Private Sub InitiateBE(ByVal cn As SqlConnection)

            ' An empty key means no scripts run.
            If String.IsNullOrEmpty(_dbId) Then Exit Sub
            ' Codes with any character outside letters, digits and underscores are skipped
            ' silently, without an error.
            If Not IsSafeCode(_dbId) Then Exit Sub

            Dim strSql As String = String.Empty

            'create & execute clear script for one line at a time...
            Using cmdObj As SqlCommand = cn.CreateCommand

                ' One command object is reused, and only its text changes for each script.
                For Each item As DBItem In DBItemList.GetDBItemListFromResource("InitiateBE")

                    ' Every {XXX} in the script becomes the trimmed code. For example, with code
                    ' "AB1", "{XXX}" turns into "AB1".
                    strSql = item.ClearScr.Replace("{XXX}", _dbId.Trim)

                    cmdObj.CommandType = CommandType.Text
                    cmdObj.CommandText = strSql

                    ' Any exception is swallowed, so the loop goes on to the next script and the
                    ' insert still completes.
                    Try
                        cmdObj.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try

                Next

            End Using

        End Sub

        ''' <summary>
        ''' If nothing changed since the fetch, the connection opens and closes with no command
        ''' sent.
        ''' </summary>
        Protected Overrides Sub DataPortal_Update()

            Using CN As New SqlConnection(Database.LanletecConnection)
                CN.Open()

                ' IsDirty is True after any setter stored a new value, or after the object was
                ' marked new.
                If MyBase.IsDirty Then ExecuteUpdate(CN)

            End Using

        End Sub


        ''' <summary>
        ''' Uses the same procedure as insert. Unlike insert, it does not run InitiateBE afterwards.
        ''' </summary>
        Private Overloads Sub ExecuteUpdate(ByVal cn As SqlConnection)

            'Same as insert code
            'insert DB values to appropriate tables

            Using cm As SqlCommand = cn.CreateCommand
                cm.CommandType = CommandType.StoredProcedure
                cm.CommandText = "velvatix_SSINSTAL_InsertUpdate"
                'Add insert parameters to be pass to the stored procedures

                AddUpdateParameters(cm)
                cm.ExecuteNonQuery()
            End Using

        End Sub

        ''' <summary>
        ''' Builds the same layout as AddInsertParameters, slot for slot.
        ''' </summary>
        Private Overloads Sub AddUpdateParameters(ByVal cm As SqlCommand)

            cm.Parameters.AddWithValue("@INS_TB", INS_TB)
            cm.Parameters.AddWithValue("@INS_KEY", _dbId)
            ' Slots are rewritten in place on the fetched _DATA, so unmapped segments survive an
            ' update.
            Str.Fill(_DATA, 1, 3, INS_TB)
            Str.Fill(_DATA, 4, 3, _dbId)
            Str.Fill(_DATA, 13, 8, New velvatix.Helper.SmartDate(Today).DBValue)
            Str.Fill(_DATA, 22, 30, _description)
            Str.Fill(_DATA, 52, 1, _dateFormat)
            Str.Fill(_DATA, 53, 10, _referenceFileDrive)
            Str.Fill(_DATA, 63, 10, _ledgerFileDrive)
            Str.Fill(_DATA, 73, 10, _salesOrderFileDrive)
            Str.Fill(_DATA, 83, 10, _purchaseOrderFileDrive)
            Str.Fill(_DATA, 93, 10, _inventoryFileDrive)
            Str.Fill(_DATA, 103, 10, _backupFileDrive)
            Str.Fill(_DATA, 113, 10, _printFileDrive)
            Str.Fill(_DATA, 123, 1, _referenceCreated)
            Str.Fill(_DATA, 124, 1, _ledgerCreated)
            Str.Fill(_DATA, 125, 1, _journalHoldCreated)
            Str.Fill(_DATA, 126, 1, _budgetCreated)
            Str.Fill(_DATA, 127, 1, _archiveCreated)
            Str.Fill(_DATA, 128, 1, _salesOrderCreated)
            Str.Fill(_DATA, 129, 1, _salesHistoryCreated)
            Str.Fill(_DATA, 130, 1, _purchaseOrderCreated)
            Str.Fill(_DATA, 131, 1, _purchaseHistoryCreated)
            Str.Fill(_DATA, 132, 1, _movementCreated)
            Str.Fill(_DATA, 133, 1, _stockCreated)
            Str.Fill(_DATA, 242, 1, _multiVolumeBackup)
            Str.Fill(_DATA, 243, 1, _decimalPlaces)
            Str.Fill(_DATA, 244, 1, _decimalSeparator)
            Str.Fill(_DATA, 245, 1, _thousandSeparator)
            Str.Fill(_DATA, 246, 1, _primaryBudget)
            Str.Fill(_DATA, 247, 1, _commitmentLedger)
            Str.Fill(_DATA, 463, 5, _dataAccessGroup)
            Str.Fill(_DATA, 468, 1, _sunbusinessDecimalPlaces)

            ' Sends the rebuilt record whole, as the insert path does.
            cm.Parameters.AddWithValue("@SUN_DATA", _DATA)

        End Sub

        ''' <summary>
        ''' Reached when a deleted object is saved. It reuses the criteria-based delete with the
        ''' object's own key.
        ''' </summary>
        Protected Overrides Sub DataPortal_DeleteSelf()

            DataPortal_Delete(New Criteria(_dbId))

        End Sub


        ''' <summary>
        ''' Opens its own connection for the delete procedure.
        ''' </summary>
        Private Overloads Sub DataPortal_Delete(ByVal criteria As Criteria)

            Using CN As New SqlConnection(Database.LanletecConnection)
                CN.Open()

                ExecuteDelete(CN, criteria)

            End Using

        End Sub


        ''' <summary>
        ''' Sends only the table tag and key to the delete procedure, with no record body.
        ''' </summary>
        Private Overloads Sub ExecuteDelete(ByVal cn As SqlConnection, ByVal criteria As Criteria)

            Using cm As SqlCommand = cn.CreateCommand
                cm.CommandType = CommandType.StoredProcedure
                cm.CommandText = "velvatix_SSINSTAL_Delete"

                'here parameters to be filter values are passed
                cm.Parameters.AddWithValue("@INS_TB", INS_TB)
                ' The key comes from the criteria, so DeleteDB can remove a record without
                ' fetching it first.
                cm.Parameters.AddWithValue("@INS_KEY", criteria.DbId)


                cm.ExecuteNonQuery()

            End Using

        End Sub


#End Region

#Region " Business Check Methods "

        ''' <summary>
        ''' Looks the code up in DBInfoList rather than querying the database directly from here.
        ''' </summary>
        Public Shared Function Exists(ByVal dbId As String) As Boolean

            Return DBInfoList.ContainsCode(dbId, Nothing)

        End Function

        ''' <summary>
        ''' Throws if any reference script finds rows for the code, and returns normally otherwise.
        ''' </summary>
        Public Shared Sub ReferenceCheck(ByVal DBCode As String)

            ' An empty code skips the check, so DeleteDB goes on with the delete.
            If String.IsNullOrEmpty(DBCode) Then Exit Sub

            ' The flag is read from the command object that DataPortal.Execute returns, because
            ' the query runs inside that object's DataPortal_Execute.
            If DataPortal.Execute(Of ReferenceExists)(New ReferenceExists(DBCode))._exists Then Throw New Exception(SatResourceProxy.ResStr("ReferenceExits"))

        End Sub

        ''' <summary>
        ''' Runs the "InitiateBE" script list for a code on demand, outside of an insert.
        ''' </summary>
        Public Shared Sub CreateActualSP(ByVal DBCode As String)

            If String.IsNullOrEmpty(DBCode) Then Exit Sub

            ' An empty code has already returned above. Other codes are still checked by
            ' IsSafeCode inside the command.
            DataPortal.Execute(Of CreateDBSchemaCmd)(New CreateDBSchemaCmd(DBCode))

        End Sub

#End Region 'CSLA


#Region "Common Global Methods"

        ''' <summary>
        ''' Delegates to Action.CommandOf.
        ''' </summary>
        Public Function CommandOf(ByVal shortcut As String) As String Implements velvatix.Helper.IGenPartObject.CommandOf

            Return Action.CommandOf(shortcut)

        End Function

        ''' <summary>
        ''' Lets the generic host load a DB by key through the normal fetch path.
        ''' </summary>
        Private Function IGenPartObject_getBO(ByVal id As String) As Object Implements velvatix.Helper.IGenPartObject.getBO
            Return GetDB(id)

        End Function

        ''' <summary>
        ''' Returns Action's standard reference commands, then a "|" marker, then "RegisterDB".
        ''' </summary>
        Public Function myCommands() As String() Implements velvatix.Helper.IGenPartObject.myCommands

            Dim L = Action.StandardReferenceCommands.Length
            ' Dim with an upper bound of L + 1 gives L + 2 elements. For example, with L = 4,
            ' indices 0 to 3 hold the standard commands, index 4 holds "|" and index 5 holds
            ' "RegisterDB".
            Dim cmds(L + 1) As String
            For i As Integer = 0 To L - 1
                cmds(i) = Action.StandardReferenceCommands(i)
            Next
            ' Note: add "|" to mark the very first command in the sub menu
            cmds(L) = "|"
            ' The last slot holds the command specific to this object.
            cmds(L + 1) = "RegisterDB"
            Return cmds

        End Function

        ''' <summary>
        ''' Returns the namespace-qualified type name from reflection.
        ''' </summary>
        Public Function myFullName() As String Implements velvatix.Helper.IGenPartObject.myFullName
            Return Me.GetType().ToString()

        End Function
        ''' <summary>
        ''' Short, fixed name for the generic host, unlike the full type name above.
        ''' </summary>
        Public Function myName() As String Implements velvatix.Helper.IGenPartObject.myName
            Return "DB"
        End Function

        ''' <summary>
        ''' Supplies the lookup list the host shows for this object type.
        ''' </summary>
        Public Function myQueryList() As System.Collections.IList Implements velvatix.Helper.IGenPartObject.myQueryList

            Return DBInfoList.GetDBInfoList

        End Function

#End Region


#Region " CSLA Criteria & Command objects "


        ''' <summary>
        ''' Serializable so it can cross the data portal. It carries only the key to the create,
        ''' fetch and delete methods.
        ''' </summary>
        <Serializable()> _
        Private Class Criteria

            ''' <summary>
            ''' May hold Nothing if a caller passes it. The only check in this file is the one in
            ''' ReferenceCheck.
            ''' </summary>
            Public DbId As String

            Public Sub New(ByVal id As String)

                Me.DbId = id

            End Sub

        End Class


        ''' <summary>
        ''' Command that runs every script in the "ReferenceCheck" resource list and stops at the
        ''' first one that returns a count above zero.
        ''' </summary>
        <Serializable()> _
        Private Class ReferenceExists
            Inherits Csla.CommandBase

            ''' <summary>
            ''' Holds the code as Object, and it is passed through CStr for IsSafeCode below.
            ''' </summary>
            Private _SUNDB As Object = String.Empty
            ''' <summary>
            ''' Friend so ReferenceCheck can read the result. It stays False when the code is empty
            ''' or fails IsSafeCode.
            ''' </summary>
            Friend _exists As Boolean

            Public Sub New(ByVal DBCode As String)

                _SUNDB = DBCode

            End Sub
            ' it's a command object
            ' so use DataPortal_Execute
            Protected Overrides Sub DataPortal_Execute()

                ' An empty code leaves _exists False, which ReferenceCheck treats as no
                ' references.
                If String.IsNullOrEmpty(_SUNDB) Then Exit Sub
                ' A code with other characters also leaves _exists False without running any
                ' query.
                If Not IsSafeCode(CStr(_SUNDB)) Then Exit Sub

                Using dbcn As New SqlConnection(LanletecConnection)
                    dbcn.Open()

                    Dim strSql As String = String.Empty

                    'create & execute clear script for one line at a time...
                    Using cmdObj As SqlCommand = dbcn.CreateCommand

                        ' Scripts run one at a time on a single reused command.
                        For Each item As DBItem In DBItemList.GetDBItemListFromResource("ReferenceCheck")

                            ' {XXX} becomes the trimmed code, as in InitiateBE.
                            strSql = item.ClearScr.Replace("{XXX}", _SUNDB.Trim)

                            cmdObj.CommandType = CommandType.Text
                            cmdObj.CommandText = strSql

                            ' Each script's first column of the first row is read as an integer
                            ' count.
                            Dim i As Integer = cmdObj.ExecuteScalar

                            ' A count of 1 or more means the code is referenced. For example, a
                            ' count of 0 leaves _exists False and the loop goes on.
                            _exists = i > 0

                            ' Stops at the first script that finds references, so later scripts do
                            ' not run.
                            If _exists Then Exit For

                        Next

                    End Using

                End Using

            End Sub

        End Class


        ''' <summary>
        ''' Command that reruns the "InitiateBE" scripts for a code, with extra text cleanup before
        ''' each script runs.
        ''' </summary>
        <Serializable()> _
        Private Class CreateDBSchemaCmd
            Inherits Csla.CommandBase

            Private Const STR_L As String = "L"
            Private _SUNDB As Object = String.Empty

            Public Sub New(ByVal DBCode As String)

                _SUNDB = DBCode

            End Sub

            ' it's a command object
            ' so use DataPortal_Execute
            Protected Overrides Sub DataPortal_Execute()

                ' IsSafeCode also returns False for an empty code, so nothing runs in that case.
                If Not IsSafeCode(CStr(_SUNDB)) Then Exit Sub

                Dim strSql As String = String.Empty

                Using dbcn As New SqlConnection(LanletecConnection)
                    dbcn.Open()

                    'create & execute clear script for one line at a time...
                    Using cmdObj As SqlCommand = dbcn.CreateCommand

                        ' Same resource list that InitiateBE uses after an insert.
                        For Each item As DBItem In DBItemList.GetDBItemListFromResource("InitiateBE")

                            strSql = item.ClearScr.Replace("{XXX}", _SUNDB.Trim)

                            ' Removes the text "GO", which SQL Server tools treat as a batch
                            ' separator, because a single command cannot run it.
                            strSql = strSql.Replace("GO", String.Empty)

                            cmdObj.CommandType = CommandType.Text
                            cmdObj.CommandText = strSql

                            ' Failures are ignored one script at a time, as in InitiateBE, so the
                            ' remaining scripts still run.
                            Try
                                cmdObj.ExecuteNonQuery()
                            Catch ex As Exception

                            End Try

                        Next

                    End Using

                End Using

            End Sub

        End Class

#End Region

    End Class


End Namespace
