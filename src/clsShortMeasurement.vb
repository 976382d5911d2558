' Holds summary fields for up to 8501 measurements in parallel arrays that share one index,
' exposed through indexed properties. Most string getters return at most the first 100 characters,
' while their setters keep the full value. Measurement date, applicant and standard number are
' stored as typed Date and Integer values rather than strings.
Imports System.Runtime.InteropServices

#If VBA_CUSTOMREPORTS Then
<ComVisible(True)> _
#End If
Friend Class clsShortMeasurement

#Region "Private Constants"

    Private Const mModuleName As String = "clsShortMeasurement"

#End Region ' Private Constants

#Region "Private Variables"

    ''' <summary>
    ''' Declared with 8500, so each array has slots 0 to 8500. Any other index throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    Private mstrDescription(8500) As String
    Private mstrIDNo(8500) As Long
    Private mintApplicantNo(8500) As Integer
    Private mdtmMeasDate(8500) As Date
    Private mstrMeasStandardName(8500) As String
    Private mstrMeasStandardNo(8500) As Integer
    Private mstrMeasObjectBrand(8500) As String
    Private mstrMeasObjectType(8500) As String
    Private mstrMeasObjectModel(8500) As String
    Private mstrTestOperator(8500) As String

#End Region ' Private Variables

#Region "Public Properties"

    ''' <summary>
    ''' Default property, so m(i) reads or writes IDNo(i).
    ''' </summary>
    Default Friend Property IDNo(ByVal intIndex As Integer) As Long
        Get
            IDNo = mstrIDNo(intIndex)
        End Get
        Set(ByVal value As Long)
            mstrIDNo(intIndex) = value
        End Set
    End Property

    ''' <summary>
    ''' The getter cuts the stored text to 100 characters. A 150-character description is kept
    ''' whole, but reading it returns characters 1 to 100.
    ''' </summary>
    Friend Property Description(ByVal intIndex As Integer) As String
        Get
            Description = Left(mstrDescription(intIndex), 100)
        End Get
        Set(ByVal value As String)
            mstrDescription(intIndex) = value
        End Set
    End Property

    ''' <summary>
    ''' An index never written returns the default Date value.
    ''' </summary>
    Friend Property MeasDate(ByVal intIndex As Integer) As Date
        Get
            MeasDate = mdtmMeasDate(intIndex)
        End Get
        Set(ByVal value As Date)
            mdtmMeasDate(intIndex) = value
        End Set
    End Property

    Friend Property ApplicantNo(ByVal intIndex As Integer) As Integer
        Get
            ApplicantNo = mintApplicantNo(intIndex)
        End Get
        Set(ByVal value As Integer)
            mintApplicantNo(intIndex) = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the report class, the standard number is stored as an Integer.
    ''' </summary>
    Friend Property MeasStandardNo(ByVal intIndex As Integer) As Integer
        Get
            MeasStandardNo = mstrMeasStandardNo(intIndex)
        End Get
        Set(ByVal value As Integer)
            mstrMeasStandardNo(intIndex) = value
        End Set
    End Property

    Friend Property MeasObjectBrand(ByVal intIndex As Integer) As String
        Get
            MeasObjectBrand = Left(mstrMeasObjectBrand(intIndex), 100)
        End Get
        Set(ByVal value As String)
            mstrMeasObjectBrand(intIndex) = value
        End Set
    End Property

    Friend Property MeasObjectType(ByVal intIndex As Integer) As String
        Get
            MeasObjectType = Left(mstrMeasObjectType(intIndex), 100)
        End Get
        Set(ByVal value As String)
            mstrMeasObjectType(intIndex) = value
        End Set
    End Property

    Friend Property MeasObjectModel(ByVal intIndex As Integer) As String
        Get
            MeasObjectModel = Left(mstrMeasObjectModel(intIndex), 100)
        End Get
        Set(ByVal value As String)
            mstrMeasObjectModel(intIndex) = value
        End Set
    End Property

    ''' <summary>
    ''' Truncated to 100 characters on read, like Description and the object fields.
    ''' </summary>
    Friend Property TestOperator(ByVal intIndex As Integer) As String
        Get
            TestOperator = Left(mstrTestOperator(intIndex), 100)
        End Get
        Set(ByVal value As String)
            mstrTestOperator(intIndex) = value
        End Set
    End Property

#End Region ' Public Properties

End Class ' clsShortMeasurement
