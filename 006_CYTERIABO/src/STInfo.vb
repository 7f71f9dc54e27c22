' Represents one student record read from the database as a read-only business object, and
' generates new student codes. FetchObject fills the fields from a SafeDataReader row when
' GetSTInfo is called, while EmptySTInfo builds a blank record holding only a code. Several text
' properties pass through StrUtilities.VNI2UniCode on each read, while the fields keep the text as
' fetched. The shared NextStudentID overloads read the highest sequence already used for a school
' year, school and class level, then format the next code in the same layout. InvalidateCache
' clears the shared STInfoList cache rather than anything on this instance.
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlClient
Imports Csla
Imports Csla.Data
Imports velvatix.Helper
Imports velvatix.BO
Imports System.Text.RegularExpressions
Imports System.Xml.Linq
<Serializable()> _
Public Class STInfo
    Inherits ReadOnlyBase(Of STInfo)
    Implements IInfo


#Region " Business Properties and Methods "

    <NotUndoable()> Private _DTB As String = String.Empty
    <NotUndoable()> Private _psmDb As String = String.Empty
    <NotUndoable()> Private _stcode As String = String.Empty
    ''' <summary>
    ''' This field is Friend, so other types in the assembly can read or assign the raw stored name
    ''' directly, bypassing the conversion in StudentName.
    ''' </summary>
    <NotUndoable()> Friend _studentName As String = String.Empty
    <NotUndoable()> Private _studentFirstName As String = String.Empty
    <NotUndoable()> Private _dob As SmartDate = New SmartDate()
    <NotUndoable()> Private _gender As String = String.Empty
    <NotUndoable()> Private _updated As String = String.Empty
    <NotUndoable()> Private _address As String = String.Empty
    <NotUndoable()> Private _city As String = String.Empty
    <NotUndoable()> Private _country As String = String.Empty
    <NotUndoable()> Private _nationality As String = String.Empty
    <NotUndoable()> Private _telephone As String = String.Empty
    <NotUndoable()> Private _contact As String = String.Empty
    <NotUndoable()> Private _eMail As String = String.Empty
    <NotUndoable()> Private _currentSchoolId As String = String.Empty
    <NotUndoable()> Private _currentClassId As String = String.Empty
    <NotUndoable()> Private _status As String = String.Empty
    <NotUndoable()> Private _startRevPeriod As SmartPeriod = New SmartPeriod
    <NotUndoable()> Private _lastRevPeriod As SmartPeriod = New SmartPeriod
    <NotUndoable()> Private _accntCode As String = String.Empty
    <NotUndoable()> Private _analS0 As String = String.Empty
    <NotUndoable()> Private _analS1 As String = String.Empty
    <NotUndoable()> Private _analS2 As String = String.Empty
    <NotUndoable()> Private _analS3 As String = String.Empty
    <NotUndoable()> Private _analS4 As String = String.Empty
    <NotUndoable()> Private _analS5 As String = String.Empty
    <NotUndoable()> Private _analS6 As String = String.Empty
    <NotUndoable()> Private _analS7 As String = String.Empty
    <NotUndoable()> Private _analS8 As String = String.Empty
    <NotUndoable()> Private _analS9 As String = String.Empty

    ''' <summary>
    ''' The flag starts False, and only the Friend MarkAsFeeCollected sets it; nothing here resets
    ''' it.
    ''' </summary>
    <NotUndoable()> Private _feeCollected As Boolean
    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property Stcode() As String
        Get
            Return Me._stcode
        End Get
    End Property
    Public ReadOnly Property Code() As String Implements velvatix.Helper.IInfo.Code
        Get
            Return Me._stcode
        End Get
    End Property
    ''' <summary>
    ''' Name, first name, address and contact are converted with StrUtilities.VNI2UniCode each time
    ''' they are read.
    ''' </summary>
    Public ReadOnly Property StudentName() As String
        Get
            Return StrUtilities.VNI2UniCode(Me._studentName)
        End Get
    End Property

    Public ReadOnly Property StudentFirstName() As String
        Get
            Return StrUtilities.VNI2UniCode(Me._studentFirstName)
        End Get
    End Property

    ''' <summary>
    ''' Description joins first name and name from the raw fields, without the VNI2UniCode
    ''' conversion that StudentName and StudentFirstName apply.
    ''' </summary>
    Public ReadOnly Property Description() As String Implements velvatix.Helper.IInfo.Description
        Get
            Return String.Format("{0} {1}", _studentFirstName, _studentName)
        End Get
    End Property
    ''' <summary>
    ''' School and class are joined as "school - class"; with both empty the result is " - ".
    ''' </summary>
    Public ReadOnly Property LookUp() As String Implements velvatix.Helper.IInfo.LookUp
        Get
            Return String.Format("{0} - {1}", _currentSchoolId, _currentClassId)
        End Get
    End Property

    Public ReadOnly Property Dob() As String
        Get
            Return _dob.Text
        End Get
    End Property
    Public ReadOnly Property Gender() As String
        Get
            Return Me._gender
        End Get
    End Property

    Public ReadOnly Property Updated() As String
        Get
            Return Me._updated
        End Get
    End Property
    Public ReadOnly Property Address() As String
        Get
            Return StrUtilities.VNI2UniCode(Me._address)
        End Get
    End Property
    Public ReadOnly Property City() As String
        Get
            Return Me._city
        End Get
    End Property

    Public ReadOnly Property Country() As String
        Get
            Return Me._country
        End Get
    End Property

    Public ReadOnly Property Nationality() As String
        Get
            Return Me._nationality
        End Get
    End Property
    Public ReadOnly Property Telephone() As String
        Get
            Return Me._telephone
        End Get
    End Property

    Public ReadOnly Property Contact() As String
        Get
            Return StrUtilities.VNI2UniCode(Me._contact)
        End Get
    End Property

    Public ReadOnly Property EMail() As String
        Get
            Return Me._eMail
        End Get
    End Property
    Public ReadOnly Property CurrentSchoolId() As String
        Get
            Return Me._currentSchoolId
        End Get
    End Property

    Public ReadOnly Property CurrentClassId() As String
        Get
            Return Me._currentClassId
        End Get
    End Property
    ''' <summary>
    ''' Takes the one or two digits at the start of the class id. "10A" gives "10" and "9B" gives
    ''' "9", while "A10" gives an empty string because the pattern is anchored at the start.
    ''' </summary>
    Public ReadOnly Property ClassGroup() As String
        Get
            Return Regex.Match(_currentClassId, "^[0-9]{1,2}").Value
        End Get
    End Property
    
    Public ReadOnly Property Status() As String
        Get
            Return Me._status
        End Get
    End Property
    ''' <summary>
    ''' Any status other than "C" or "S" counts as live, including an empty status on a record built
    ''' by EmptySTInfo.
    ''' </summary>
    Public ReadOnly Property Live() As Boolean
        Get
            Return _status <> "C" AndAlso _status <> "S"
        End Get
    End Property

    Public ReadOnly Property StartRevPeriodStr() As String
        Get
            Return Me._startRevPeriod.Text
        End Get
    End Property
    Public ReadOnly Property StartRevPeriod() As SmartPeriod
        Get
            Return Me._startRevPeriod
        End Get
    End Property

    Public ReadOnly Property LastRevPeriodStr() As String
        Get
            Return Me._lastRevPeriod.Text
        End Get
    End Property
    Public ReadOnly Property LastRevPeriod() As SmartPeriod
        Get
            Return Me._lastRevPeriod
        End Get
    End Property

    Public ReadOnly Property AccntCode() As String
        Get
            Return Me._accntCode
        End Get
    End Property

    Public ReadOnly Property AnalS0() As String
        Get
            Return Me._analS0
        End Get
    End Property
    Public ReadOnly Property AnalS1() As String
        Get
            Return Me._analS1
        End Get
    End Property
    Public ReadOnly Property AnalS2() As String
        Get
            Return Me._analS2
        End Get
    End Property
    Public ReadOnly Property AnalS3() As String
        Get
            Return Me._analS3
        End Get
    End Property
    Public ReadOnly Property AnalS4() As String
        Get
            Return Me._analS4
        End Get
    End Property
    Public ReadOnly Property AnalS5() As String
        Get
            Return Me._analS5
        End Get
    End Property
    Public ReadOnly Property AnalS6() As String
        Get
            Return Me._analS6
        End Get
    End Property
    Public ReadOnly Property AnalS7() As String
        Get
            Return Me._analS7
        End Get
    End Property
    Public ReadOnly Property AnalS8() As String
        Get
            Return Me._analS8
        End Get
    End Property
    Public ReadOnly Property AnalS9() As String
        Get
            Return Me._analS9
        End Get
    End Property

    ''' <summary>
    ''' The student code is the identity returned to CSLA, so two records with the same code are
    ''' treated as the same object.
    ''' </summary>
    Protected Overrides Function GetIdValue() As Object
        Return _stcode
    End Function

    Public Function CompareTo(ByVal ID As String) As Integer
        If _stcode < ID Then Return -1
        If _stcode > ID Then Return 1
        Return 0
    End Function


    Public ReadOnly Property FeeCollected() As Boolean
        Get
            Return _feeCollected
        End Get
    End Property

    Friend Sub MarkAsFeeCollected()
        _feeCollected = True
    End Sub

    Public Function SubscribingServices() As List(Of PB.IRInfo)

        Return SS.GetSubscribedItemOfStudent(_stcode, False)
    End Function


    ''' <summary>
    ''' Runs a scalar query for the student's starting date in the school year. An empty result,
    ''' "0", or any exception from the query or the date parsing yields today's date instead, so
    ''' callers always get a SmartDate.
    ''' </summary>
    Public Shared Function GetStartingDateInSchoolYear(
                ByVal pSchoolYear As String, ByVal pStCode As String) As SmartDate
        Try
            Dim stm As String = QDFactory.Student.StartingDateinSchoolYear(pSchoolYear, pStCode)
            Dim D As String = SQLCommander.GetScalarString(stm, "")

            If String.IsNullOrEmpty(D) OrElse D = "0" Then
                Return New SmartDate(Now.Date)
            Else
                Return New SmartDate(D)
            End If
        Catch ex As Exception
            Return New SmartDate(Now.Date)
        End Try
    End Function


#End Region

#Region " Student Id related "
    ''' <summary>
    ''' Reads the highest sequence, at SQL SUBSTRING positions 8 to 10, among the current business
    ''' entity's codes whose positions 2-3, 4-5 and 6-7 match school year, school number and class
    ''' level. It adds one and formats the next code. For school year "23", school "01", level "05"
    ''' and a highest sequence of "007", i is 8 and the result is "C230105008"; sequences above 999
    ''' would print four digits.
    ''' </summary>
    Public Shared Function NextStudentID(ByVal ClassLevel As String, ByVal SchoolYear As String, Optional pSchoolId As String = "") As String
        Dim xScriptLine As XElement = _
            <script>
SELECT substring(max(STCODE),8,3) FROM psm_ST 
WHERE   [PSM_DB]='<%= velvatix.Helper.Context.velvatixContext.CurrentBECode() %>' 
        AND Substring(STCODE,2,2) = '{@SchoolYear}' 
        AND Substring(STCODE,4,2) = '{@SchoolNumber}' 
        AND Substring(STCODE,6,2) = '{@ClassLevel}'                                          
                                      </script>

        ' The business-entity code is inserted by the XML literal when the element is built; the
        ' remaining placeholders are filled by the string replacements below.
        Dim stm As String = xScriptLine.Value.Trim
        ' An empty school id falls back to psmContext.SchoolID.
        If String.IsNullOrEmpty(pSchoolId) Then
            pSchoolId = psmContext.SchoolID
        End If
        ' Single quotes are doubled before substitution so that each value stays inside its SQL
        ' string literal.
        stm = stm.Replace("{@SchoolYear}", Replace(SchoolYear, "'", "''"))
        stm = stm.Replace("{@SchoolNumber}", Replace(pSchoolId, "'", "''"))
        stm = stm.Replace("{@ClassLevel}", Replace(ClassLevel, "'", "''"))

        Dim i As Integer = SQLCommander.GetScalarInteger(stm, "") + 1
        Return String.Format("C{0}{1}{2}{3:000}", SchoolYear, pSchoolId, ClassLevel, i)
    End Function

    ''' <summary>
    ''' Reuses the year, school and level of an existing code. Padding to 15 characters keeps
    ''' Substring from throwing on short input, and 0-based offsets 1, 3 and 5 match SQL positions
    ''' 2, 4 and 6. So "C230105012" yields year "23", school "01" and level "05". A sample that is
    ''' too short leaves spaces, which are not empty, so the psmContext fallback does not apply.
    ''' </summary>
    Public Shared Function NextStudentID(ByVal SampleStudentID As String) As String
        SampleStudentID = SampleStudentID.TrimStart().PadRight(15)
        Dim ClassLevel As String
        Dim SchoolYear As String
        Dim SchoolId As String
        SchoolYear = SampleStudentID.Substring(1, 2)
        SchoolId = SampleStudentID.Substring(3, 2)
        ClassLevel = SampleStudentID.Substring(5, 2)
        Return NextStudentID(ClassLevel, SchoolYear, SchoolId)


    End Function
#End Region

#Region " Factory Methods "
    ''' <summary>
    ''' Creates a record with only the code set; a Nothing code becomes an empty string, and every
    ''' other field keeps its default.
    ''' </summary>
    Public Shared Function EmptySTInfo(Optional ByVal StudentCode As String = "") As STInfo
        Return New STInfo(StudentCode)
    End Function

    Friend Shared Function GetSTInfo(ByVal dr As SafeDataReader) As STInfo
        Return New STInfo(dr)

    End Function
    Private Sub New(ByVal dr As SafeDataReader)
        Fetch(dr)
    End Sub

    Private Sub New(StudentID As String)
        _stcode = Nz(StudentID, String.Empty)
    End Sub
    Private Sub Fetch(ByVal dr As SafeDataReader)
        FetchObject(dr)
    End Sub

    ''' <summary>
    ''' Every column named here must be present in the reader's row. DOB is read as an integer and
    ''' assigned as SmartDate text, GENDER is the only string kept untrimmed, and both periods are
    ''' parsed from their trimmed text.
    ''' </summary>
    Private Sub FetchObject(ByVal dr As SafeDataReader)
        _psmDb = dr.GetString("PSM_DB").Trim()
        _stcode = dr.GetString("STCODE").Trim()

        _studentName = dr.GetString("STUDENT_NAME").Trim()
        _studentFirstName = dr.GetString("STUDENT_FIRST_NAME").Trim()
        _dob.Text = dr.GetInt32("DOB")
        _gender = dr.GetString("GENDER")
        _updated = dr.GetString("UPDATED").Trim()
        _address = dr.GetString("ADDRESS").Trim()
        _city = dr.GetString("CITY").Trim()
        _country = dr.GetString("COUNTRY").Trim()
        _nationality = dr.GetString("NATIONALITY").Trim()
        _telephone = dr.GetString("TELEPHONE").Trim()
        _contact = dr.GetString("CONTACT").Trim()
        _eMail = dr.GetString("E_MAIL").Trim()
        _currentSchoolId = dr.GetString("CURRENT_SCHOOL_ID").Trim()
        _currentClassId = dr.GetString("CURRENT_CLASS_ID").Trim()
        _status = dr.GetString("STATUS").Trim()
        _startRevPeriod.Text = dr.GetString("START_REV_PERIOD").Trim()
        _lastRevPeriod.Text = dr.GetString("LAST_REV_PERIOD").Trim()
        _accntCode = dr.GetString("ACCNT_CODE").Trim()
        _analS0 = dr.GetString("ANAL_S0").Trim()
        _analS1 = dr.GetString("ANAL_S1").Trim()
        _analS2 = dr.GetString("ANAL_S2").Trim()
        _analS3 = dr.GetString("ANAL_S3").Trim()
        _analS4 = dr.GetString("ANAL_S4").Trim()
        _analS5 = dr.GetString("ANAL_S5").Trim()
        _analS6 = dr.GetString("ANAL_S6").Trim()
        _analS7 = dr.GetString("ANAL_S7").Trim()
        _analS8 = dr.GetString("ANAL_S8").Trim()
        _analS9 = dr.GetString("ANAL_S9").Trim()
    End Sub

#End Region

    ''' <summary>
    ''' Delegates to the shared STInfoList.InvalidateCache rather than touching this instance's
    ''' fields.
    ''' </summary>
    Public Sub InvalidateCache() Implements velvatix.Helper.IInfo.InvalidateCache
        STInfoList.InvalidateCache()
    End Sub

End Class
