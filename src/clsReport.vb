' Holds the data for a batch of measurement reports in fixed-size parallel arrays, and exposes
' each array through an indexed Friend property that reads or writes one slot with no other logic.
' Per-report data such as customer, measured object, operator and conditions is indexed by an item
' index. Per-position results are indexed by a position number and, for band data, a band index.
' ItemCount and PositionsCount only store numbers that callers set. No property compares an index
' against them, so the caller must keep its indexes and counts consistent.
Imports System.Runtime.InteropServices

#If VBA_CUSTOMREPORTS Then
''' <summary>
''' The attribute is compiled in only when the VBA_CUSTOMREPORTS constant is defined, which makes
''' the class visible to COM clients. Otherwise it is an ordinary Friend class.
''' </summary>
<ComVisible(True)> _
#End If
Friend Class clsReport

#Region "Private Constants"

    Private Const mModuleName As String = "clsReport"

#End Region ' Private Constants

#Region "Private Variables"

    ''' <summary>
    ''' Backs ItemCount. Callers set it; nothing in the class sets or checks it.
    ''' </summary>
    Private mintNoOfItems As Integer
    ''' <summary>
    ''' VB array bounds are inclusive, so each per-item array declared with 1000 has 1001 slots,
    ''' indexes 0 to 1000. An index outside that range throws IndexOutOfRangeException instead of
    ''' being ignored.
    ''' </summary>
    Private mstrTemplateFile(1000) As String
    Private mstrReportFile(1000) As String
    Private mstrMeasDate(1000) As String
    Private mstrDescription(1000) As String
    Private mstrCompanyName(1000) As String
    Private mstrDepartment(1000) As String
    Private mstrAdress(1000) As String
    Private mstrCity(1000) As String
    Private mstrCountry(1000) As String
    ''' <summary>
    ''' Stores Long values despite its prefix, and backs the default property IDNo.
    ''' </summary>
    Private mstrIDNo(1000) As Long
    Private mstrApplicantNo(1000) As String
    Private mstrMeasStandardNo(1000) As String
    Private mstrMeasObjectBrand(1000) As String
    Private mstrMeasObjectType(1000) As String
    Private mstrMeasObjectModel(1000) As String
    Private mstrMeasObjectSerialNo(1000) As String
    Private mstrMeasObjectElData(1000) As String
    Private mstrMeasObjectInfo(1000) As String
    ''' <summary>
    ''' Per-item tables: the second bound is the last row index. A bound of 3 gives rows 0 to 3 for
    ''' each item, 4 gives 0 to 4 (MeasPosition, OpConditions) and 2 gives 0 to 2 (TestInstrument).
    ''' </summary>
    Private mstrMeasObjectArray(1000, 3) As String
    Private mstrMeasObprmenn(1000, 3) As String
    Private mstrTestOperator As String
    Private mstrTestOperatorArray(1000) As String
    Private mstrAmbientTemperature As String
    Private mstrAmbientTemperatureArray(1000) As String
    Private mstrAmbientHumidity(1000) As String
    Private mstrMeasPosition(1000, 4) As String
    Private mstrCouplingFactor(1000) As String
    Private mstrMeasDistance(1000) As String
    Private mstrOpConditionsArray(1000, 4) As String
    Private mstrCommentsArray(1000, 3) As String
    Private mstrMaxValuePos(1000) As String
    Private mintPositionsCount As Integer
    Private mstrTestInstrument(1000, 2) As String
    ''' <summary>
    ''' Position-level arrays use position numbers 0 to 8500, independent of the item index. A
    ''' second bound of 2 gives three band slots, 0 to 2.
    ''' </summary>
    Private mstrPosDescription(8500) As String
    Private mintBandStandardNo(8500, 2) As Integer
    Private mintLowFreqLimit(8500, 2) As Integer
    Private mintHighFreqLimit(8500, 2) As Integer
    Private mintZoomMode(8500, 2) As Integer
    Private msngRMSValue(8500, 2) As Single
    Private msngHighValue(8500, 2) As Single
    Private msngSecondValue(8500, 2) As Single
    Private msngFreqHiValue(8500, 2) As Single
    Private msngFreqSecondValue(8500, 2) As Single
    ''' <summary>
    ''' Largest allocation: 8501 × 3 × 296 = 7,548,888 Integers, about 30 MB, allocated whenever an
    ''' instance is constructed, before any value is stored.
    ''' </summary>
    Private mintMeasValue(8500, 2, 295) As Integer
    ''' <summary>
    ''' These four arrays have seven slots, indexes 0 to 6, while EFMPositionsCount reports 6.
    ''' </summary>
    Private msngEFMELFTotalValue(6) As Single
    Private msngFreqEFMELFValue(6) As Single
    Private msngEFMVLFTotalValue(6) As Single
    Private msngEFMVLFCrestFactor(6) As Single

#End Region ' Private Variables

#Region "Public Properties"

    ''' <summary>
    ''' As the default property, it lets report(i) read or write IDNo(i) directly.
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
    ''' Each single-index property from here to MeasObjectElData maps the index straight to the same
    ''' slot of its own array. Values written under one index stay together only because every array
    ''' is indexed the same way.
    ''' </summary>
    Friend Property TemplateFile(ByVal intIndex As Integer) As String
        Get
            TemplateFile = mstrTemplateFile(intIndex)
        End Get
        Set(ByVal value As String)
            mstrTemplateFile(intIndex) = value
        End Set
    End Property

    Friend Property ReportFile(ByVal intIndex As Integer) As String
        Get
            ReportFile = mstrReportFile(intIndex)
        End Get
        Set(ByVal value As String)
            mstrReportFile(intIndex) = value
        End Set
    End Property

    Friend Property Description(ByVal intIndex As Integer) As String
        Get
            Description = mstrDescription(intIndex)
        End Get
        Set(ByVal Value As String)
            mstrDescription(intIndex) = Value
        End Set
    End Property

    Friend Property CompanyName(ByVal intIndex As Integer) As String
        Get
            CompanyName = mstrCompanyName(intIndex)
        End Get
        Set(ByVal value As String)
            mstrCompanyName(intIndex) = value
        End Set
    End Property

    Friend Property Department(ByVal intIndex As Integer) As String
        Get
            Department = mstrDepartment(intIndex)
        End Get
        Set(ByVal value As String)
            mstrDepartment(intIndex) = value
        End Set
    End Property

    Friend Property Adress(ByVal intIndex As Integer) As String
        Get
            Adress = mstrAdress(intIndex)
        End Get
        Set(ByVal value As String)
            mstrAdress(intIndex) = value
        End Set
    End Property

    Friend Property City(ByVal intIndex As Integer) As String
        Get
            City = mstrCity(intIndex)
        End Get
        Set(ByVal value As String)
            mstrCity(intIndex) = value
        End Set
    End Property

    Friend Property Country(ByVal intIndex As Integer) As String
        Get
            Country = mstrCountry(intIndex)
        End Get
        Set(ByVal value As String)
            mstrCountry(intIndex) = value
        End Set
    End Property

    Friend Property MeasStandardNo(ByVal intIndex As Integer) As String
        Get
            MeasStandardNo = mstrMeasStandardNo(intIndex)
        End Get
        Set(ByVal value As String)
            mstrMeasStandardNo(intIndex) = value
        End Set
    End Property

    Friend Property MeasObjectBrand(ByVal intIndex As Integer) As String
        Get
            MeasObjectBrand = mstrMeasObjectBrand(intIndex)
        End Get
        Set(ByVal value As String)
            mstrMeasObjectBrand(intIndex) = value
        End Set
    End Property

    Friend Property MeasObjectType(ByVal intIndex As Integer) As String
        Get
            MeasObjectType = mstrMeasObjectType(intIndex)
        End Get
        Set(ByVal value As String)
            mstrMeasObjectType(intIndex) = value
        End Set
    End Property

    Friend Property MeasObjectModel(ByVal intIndex As Integer) As String
        Get
            MeasObjectModel = mstrMeasObjectModel(intIndex)
        End Get
        Set(ByVal value As String)
            mstrMeasObjectModel(intIndex) = value
        End Set
    End Property

    Friend Property MeasObjectSerialNo(ByVal intIndex As Integer) As String
        Get
            MeasObjectSerialNo = mstrMeasObjectSerialNo(intIndex)
        End Get
        Set(ByVal value As String)
            mstrMeasObjectSerialNo(intIndex) = value
        End Set
    End Property

    Friend Property MeasObjectElData(ByVal intIndex As Integer) As String
        Get
            MeasObjectElData = mstrMeasObjectElData(intIndex)
        End Get
        Set(ByVal value As String)
            mstrMeasObjectElData(intIndex) = value
        End Set
    End Property

    ''' <summary>
    ''' The first index selects the item and the second selects a row 0 to 3. Description rows live
    ''' in mstrMeasObjectArray, and MeasObjectComment below uses the separate mstrMeasObprmenn
    ''' array.
    ''' </summary>
    Friend Property MeasObjectDescription(ByVal intIndex As Integer, ByVal intRowIndex As Integer) As String
        Get
            MeasObjectDescription = mstrMeasObjectArray(intIndex, intRowIndex)
        End Get
        Set(ByVal value As String)
            mstrMeasObjectArray(intIndex, intRowIndex) = value
        End Set
    End Property

    Friend Property MeasObjectComment(ByVal intIndex As Integer, ByVal intRowIndex As Integer) As String
        Get
            MeasObjectComment = mstrMeasObprmenn(intIndex, intRowIndex)
        End Get
        Set(ByVal value As String)
            mstrMeasObprmenn(intIndex, intRowIndex) = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes mstrTestOperatorArray, not the scalar mstrTestOperator. AmbientTemperature
    ''' likewise uses mstrAmbientTemperatureArray.
    ''' </summary>
    Friend Property TestOperator(ByVal intIndex As Integer) As String
        Get
            TestOperator = mstrTestOperatorArray(intIndex)
        End Get
        Set(ByVal value As String)
            mstrTestOperatorArray(intIndex) = value
        End Set
    End Property

    Friend Property AmbientTemperature(ByVal intIndex As Integer) As String
        Get
            AmbientTemperature = mstrAmbientTemperatureArray(intIndex)
        End Get
        Set(ByVal value As String)
            mstrAmbientTemperatureArray(intIndex) = value
        End Set
    End Property

    Friend Property AmbientHumidity(ByVal intIndex As Integer) As String
        Get
            AmbientHumidity = mstrAmbientHumidity(intIndex)
        End Get
        Set(ByVal value As String)
            mstrAmbientHumidity(intIndex) = value
        End Set
    End Property

    ''' <summary>
    ''' Row index ranges from 0 to 4 here, one more row than the description and comment tables.
    ''' </summary>
    Friend Property MeasPosition(ByVal intIndex As Integer, ByVal intRowIndex As Integer) As String
        Get
            MeasPosition = mstrMeasPosition(intIndex, intRowIndex)
        End Get
        Set(ByVal value As String)
            mstrMeasPosition(intIndex, intRowIndex) = value
        End Set
    End Property

    Friend Property CouplingFactor(ByVal intIndex As Integer) As String
        Get
            CouplingFactor = mstrCouplingFactor(intIndex)
        End Get
        Set(ByVal value As String)
            mstrCouplingFactor(intIndex) = value
        End Set
    End Property

    Friend Property MeasDate(ByVal intIndex As Integer) As String
        Get
            MeasDate = mstrMeasDate(intIndex)
        End Get
        Set(ByVal Value As String)
            mstrMeasDate(intIndex) = Value
        End Set
    End Property

    Friend Property MeasDistance(ByVal intIndex As Integer) As String
        Get
            MeasDistance = mstrMeasDistance(intIndex)
        End Get
        Set(ByVal value As String)
            mstrMeasDistance(intIndex) = value
        End Set
    End Property

    Friend Property OpConditions(ByVal intIndex As Integer, ByVal intRowIndex As Integer) As String
        Get
            OpConditions = mstrOpConditionsArray(intIndex, intRowIndex)
        End Get
        Set(ByVal value As String)
            mstrOpConditionsArray(intIndex, intRowIndex) = value
        End Set
    End Property

    Friend Property Comments(ByVal intIndex As Integer, ByVal intRowIndex As Integer) As String
        Get
            Comments = mstrCommentsArray(intIndex, intRowIndex)
        End Get
        Set(ByVal value As String)
            mstrCommentsArray(intIndex, intRowIndex) = value
        End Set
    End Property

    ''' <summary>
    ''' Holds one string per item index, not per position.
    ''' </summary>
    Friend Property MaxValuePos(ByVal intIndex As Integer) As String
        Get
            MaxValuePos = mstrMaxValuePos(intIndex)
        End Get
        Set(ByVal value As String)
            mstrMaxValuePos(intIndex) = value
        End Set
    End Property

    ''' <summary>
    ''' A plain stored count that is not tied to the 8501-slot position arrays. A value above 8501
    ''' is accepted here but would fail once used as an index.
    ''' </summary>
    Friend Property PositionsCount() As Integer
        Get
            PositionsCount = mintPositionsCount
        End Get
        Set(ByVal value As Integer)
            mintPositionsCount = value
        End Set
    End Property

    ''' <summary>
    ''' Read-only and always 6, whatever has been stored in the EFM arrays.
    ''' </summary>
    Friend ReadOnly Property EFMPositionsCount() As Integer
        Get
            EFMPositionsCount = 6
        End Get
    End Property

    ''' <summary>
    ''' Row index ranges from 0 to 2 for each item.
    ''' </summary>
    Friend Property TestInstrument(ByVal intIndex As Integer, ByVal intRowIndex As Integer) As String
        Get
            TestInstrument = mstrTestInstrument(intIndex, intRowIndex)
        End Get
        Set(ByVal value As String)
            mstrTestInstrument(intIndex, intRowIndex) = value
        End Set
    End Property

    ''' <summary>
    ''' Indexed by position number, 0 to 8500, so it addresses a different range from the
    ''' item-indexed properties above.
    ''' </summary>
    Friend Property PosDescription(ByVal intPosNo As Integer) As String
        Get
            PosDescription = mstrPosDescription(intPosNo)
        End Get
        Set(ByVal value As String)
            mstrPosDescription(intPosNo) = value
        End Set
    End Property

    ''' <summary>
    ''' This property and those that follow, through FreqSecondValue, address the same (position,
    ''' band) grid. For example, position 12 band 1 is slot (12, 1) in each array.
    ''' </summary>
    Friend Property BandStandardNo(ByVal intPosNo As Integer, ByVal intBandNo As Integer) As Integer
        Get
            BandStandardNo = mintBandStandardNo(intPosNo, intBandNo)
        End Get
        Set(ByVal value As Integer)
            mintBandStandardNo(intPosNo, intBandNo) = value
        End Set
    End Property

    Friend Property LowFreqLimit(ByVal intPosNo As Integer, ByVal intBandNo As Integer) As Integer
        Get
            LowFreqLimit = mintLowFreqLimit(intPosNo, intBandNo)
        End Get
        Set(ByVal value As Integer)
            mintLowFreqLimit(intPosNo, intBandNo) = value
        End Set
    End Property

    Friend Property HighFreqLimit(ByVal intPosNo As Integer, ByVal intBandNo As Integer) As Integer
        Get
            HighFreqLimit = mintHighFreqLimit(intPosNo, intBandNo)
        End Get
        Set(ByVal value As Integer)
            mintHighFreqLimit(intPosNo, intBandNo) = value
        End Set
    End Property

    Friend Property ZoomMode(ByVal intPosNo As Integer, ByVal intBandNo As Integer) As Integer
        Get
            ZoomMode = mintZoomMode(intPosNo, intBandNo)
        End Get
        Set(ByVal value As Integer)
            mintZoomMode(intPosNo, intBandNo) = value
        End Set
    End Property

    Friend Property RMSValue(ByVal intPosNo As Integer, ByVal intBandNo As Integer) As Single
        Get
            RMSValue = msngRMSValue(intPosNo, intBandNo)
        End Get
        Set(ByVal value As Single)
            msngRMSValue(intPosNo, intBandNo) = value
        End Set
    End Property

    Friend Property HighValue(ByVal intPosNo As Integer, ByVal intBandNo As Integer) As Single
        Get
            HighValue = msngHighValue(intPosNo, intBandNo)
        End Get
        Set(ByVal value As Single)
            msngHighValue(intPosNo, intBandNo) = value
        End Set
    End Property

    Friend Property SecondValue(ByVal intPosNo As Integer, ByVal intBandNo As Integer) As Single
        Get
            SecondValue = msngSecondValue(intPosNo, intBandNo)
        End Get
        Set(ByVal value As Single)
            msngSecondValue(intPosNo, intBandNo) = value
        End Set
    End Property

    ''' <summary>
    ''' The third index selects one of 296 stored Integer values, indexes 0 to 295, for the given
    ''' position and band.
    ''' </summary>
    Friend Property MeasValue(ByVal intPosNo As Integer, ByVal intBandNo As Integer, ByVal intIndex As Integer) As Integer
        Get
            MeasValue = mintMeasValue(intPosNo, intBandNo, intIndex)
        End Get
        Set(ByVal value As Integer)
            mintMeasValue(intPosNo, intBandNo, intIndex) = value
        End Set
    End Property

    Friend Property FreqHiValue(ByVal intPosNo As Integer, ByVal intBandNo As Integer) As Single
        Get
            FreqHiValue = msngFreqHiValue(intPosNo, intBandNo)
        End Get
        Set(ByVal value As Single)
            msngFreqHiValue(intPosNo, intBandNo) = value
        End Set
    End Property

    Friend Property FreqSecondValue(ByVal intPosNo As Integer, ByVal intBandNo As Integer) As Single
        Get
            FreqSecondValue = msngFreqSecondValue(intPosNo, intBandNo)
        End Get
        Set(ByVal value As Single)
            msngFreqSecondValue(intPosNo, intBandNo) = value
        End Set
    End Property

    ''' <summary>
    ''' The four EFM properties take their index from a 0 to 6 range, not from the 8500-position
    ''' range.
    ''' </summary>
    Friend Property EFMELFTotalValue(ByVal intPosNo As Integer) As Single
        Get
            EFMELFTotalValue = msngEFMELFTotalValue(intPosNo)
        End Get
        Set(ByVal value As Single)
            msngEFMELFTotalValue(intPosNo) = value
        End Set
    End Property

    Friend Property FreqEFMELFValue(ByVal intPosNo As Integer) As Single
        Get
            FreqEFMELFValue = msngFreqEFMELFValue(intPosNo)
        End Get
        Set(ByVal value As Single)
            msngFreqEFMELFValue(intPosNo) = value
        End Set
    End Property

    Friend Property EFMVLFTotalValue(ByVal intPosNo As Integer) As Single
        Get
            EFMVLFTotalValue = msngEFMVLFTotalValue(intPosNo)
        End Get
        Set(ByVal value As Single)
            msngEFMVLFTotalValue(intPosNo) = value
        End Set
    End Property

    Friend Property EFMVLFCrestFactor(ByVal intPosNo As Integer) As Single
        Get
            EFMVLFCrestFactor = msngEFMVLFCrestFactor(intPosNo)
        End Get
        Set(ByVal value As Single)
            msngEFMVLFCrestFactor(intPosNo) = value
        End Set
    End Property

    ''' <summary>
    ''' Backs mintNoOfItems. It is set by callers and never derived from the data written.
    ''' </summary>
    Friend Property ItemCount() As Integer
        Get
            ItemCount = mintNoOfItems
        End Get
        Set(ByVal value As Integer)
            mintNoOfItems = value
        End Set
    End Property

#End Region ' Public Properties

End Class ' clsReport
