''' <summary>
''' Holds one measurement record entirely in memory: header fields as scalars, a few short arrays of
''' free text, and large result tables addressed by position number and band number. The constructor
''' allocates every array up front, with position tables covering positions 0 to 8500 and bands 0 to
''' 2, and fills most numeric result tables with -1, so an unwritten slot there reads -1 rather than
''' 0. All access goes through properties that read or write a single slot without bounds checks, so
''' an index outside an array's allocated range throws. String getters cut their value to 100
''' characters, and an unset string reads as empty.
''' </summary>
Class clsMeasurement
    Private Const mstrMODULENAME As String = "clsMeasurement"

    ' local variable(s) to hold property value(s)
    Private mstrDescription As String 'local copy
    Private mintApplicantNo As Integer 'local copy
    Private mlngIDNo As Long 'local copy
    Private mstrMeasObjectDescription() As String 'local copy
    Private mstrMeasObjectComment() As String 'local copy
    Private mstrTestOperator As String 'local copy
    Private mstrAmbientTemperature As String 'local copy
    Private mstrAmbientHumidity As String 'local copy
    Private mstrMeasPosition() As String 'local copy
    Private mstrCouplingFactor As String ' local copy
    Private mdatMeasDate As Date  'local copy
    Private mdatMeasPositionDate() As Date  'local copy
    Private mstrMeasDistance As String 'local copy
    Private mstrOpConditions() As String 'local copy
    Private mstrComments() As String 'local copy
    Private mintMeasStandardNo As Integer 'local copy
    Private mstrMaxValuePos As String 'local copy
    Private mintPositionsCount As Integer 'local copy
    Private mstrTestInstruments() As String
    Private mstrPosDescription() As String 'local copy
    ''' <summary>
    ''' Position-by-band tables: the first index is a position number up to 8500, the second a band
    ''' number up to 2. The constructor presets LowFreqLimit and HighFreqLimit to -1 for bands 1 and
    ''' 2 but leaves BandStandardNo and ZoomMode at 0.
    ''' </summary>
    Private mintBandStandardNo(,) As Integer 'local copy
    Private mintLowFreqLimit(,) As Integer 'local copy
    Private mintHighFreqLimit(,) As Integer 'local copy
    Private mintZoomMode(,) As Integer
    ''' <summary>
    ''' Despite their prefix these five fields hold Strings, backing the MeasObjectBrand, Type,
    ''' Model, SerialNo and ElData properties; only the screen size field is an Integer.
    ''' </summary>
    Private mintMeasObjectBrand As String
    Private mintMeasObjectType As String
    Private mintMeasObjectModel As String
    Private mintMeasObjectSerialNo As String
    Private mintMeasObjectElData As String
    Private mintMeasObjectScreenSize As Integer
    ''' <summary>
    ''' Result tables per position and band; the constructor sets bands 1 and 2 of positions 1 to
    ''' 8500 to -1, leaving position 0 and band 0 at 0.
    ''' </summary>
    Private msngRMSValue(,) As Single 'local copy
    Private msngHighValue(,) As Single 'local copy
    Private msngSecondValue(,) As Single 'local copy
    Private mintMeasValue(,,) As Integer 'local copy
    ''' <summary>
    ''' EFM totals use positions 1 to 7, matching EFMPositionsCount; index 0 is allocated but not
    ''' preset.
    ''' </summary>
    Private msngEFMELFTotalValue() As Single 'local copy
    Private msngEFMVLFTotalValue() As Single 'local copy
    Private msngFreqHiValue(,) As Single 'local copy
    Private msngFreqSecondValue(,) As Single 'local copy
    Private msngFreqEFMELFValue() As Single 'local copy

    ''' <summary>
    ''' EP values occupy indices 1 to 500; mintEPValueCount is kept separately and is not checked
    ''' against that range.
    ''' </summary>
    Private msngEPValue() As Single 'local copy
    Private mintEPValueCount As Integer 'local copy

    Friend Property IDNo() As Long
        Get
            IDNo = mlngIDNo
        End Get
        Set(ByVal Value As Long)
            mlngIDNo = Value
        End Set
    End Property

    Friend Property Description() As String
        Get
            ' Left returns an empty string for an unset field and otherwise the first 100
            ' characters, so text longer than 100 characters is stored in full but read back
            ' shortened.
            Description = System.Convert.ToString(Microsoft.VisualBasic.Left(mstrDescription, 100))
        End Get
        Set(ByVal Value As String)
            mstrDescription = Value
        End Set
    End Property

    Friend Property ApplicantNo() As Integer
        Get
            ApplicantNo = mintApplicantNo
        End Get
        Set(ByVal Value As Integer)
            mintApplicantNo = Value
        End Set
    End Property

    Friend Property MeasStandardNo() As Integer
        Get
            MeasStandardNo = mintMeasStandardNo
        End Get
        Set(ByVal Value As Integer)
            mintMeasStandardNo = Value
        End Set
    End Property

    Friend Property MeasObjectBrand() As String
        Get
            MeasObjectBrand = System.Convert.ToString(Microsoft.VisualBasic.Left(mintMeasObjectBrand, 100))
        End Get
        Set(ByVal Value As String)
            mintMeasObjectBrand = Value
        End Set
    End Property

    Friend Property MeasObjectType() As String
        Get
            MeasObjectType = System.Convert.ToString(Microsoft.VisualBasic.Left(mintMeasObjectType, 100))
        End Get
        Set(ByVal Value As String)
            mintMeasObjectType = Value
        End Set
    End Property

    Friend Property MeasObjectModel() As String
        Get
            MeasObjectModel = System.Convert.ToString(Microsoft.VisualBasic.Left(mintMeasObjectModel, 100))
        End Get
        Set(ByVal Value As String)
            mintMeasObjectModel = Value
        End Set
    End Property

    Friend Property MeasObjectSerialNo() As String
        Get
            MeasObjectSerialNo = System.Convert.ToString(Microsoft.VisualBasic.Left(mintMeasObjectSerialNo, 100))
        End Get
        Set(ByVal Value As String)
            mintMeasObjectSerialNo = Value
        End Set
    End Property

    Friend Property MeasObjectElData() As String
        Get
            MeasObjectElData = System.Convert.ToString(Microsoft.VisualBasic.Left(mintMeasObjectElData, 100))
        End Get
        Set(ByVal Value As String)
            mintMeasObjectElData = Value
        End Set
    End Property

    Friend Property MeasObjectScreenSize() As Integer
        Get
            MeasObjectScreenSize = mintMeasObjectScreenSize
        End Get
        Set(ByVal Value As Integer)
            mintMeasObjectScreenSize = Value
        End Set
    End Property

    ''' <summary>
    ''' As the Default property, obj(i) on an instance reads or writes MeasObjectDescription(i),
    ''' which exists for indices 0 to 3.
    ''' </summary>
    Default Friend Property MeasObjectDescription(ByVal intIndex As Integer) As String
        Get
            MeasObjectDescription = System.Convert.ToString(Microsoft.VisualBasic.Left(mstrMeasObjectDescription(intIndex), 100))
        End Get
        Set(ByVal Value As String)
            mstrMeasObjectDescription(intIndex) = Value
        End Set
    End Property

    Friend Property MeasObjectComment(ByVal intIndex As Integer) As String
        Get
            MeasObjectComment = System.Convert.ToString(Microsoft.VisualBasic.Left(mstrMeasObjectComment(intIndex), 100))
        End Get
        Set(ByVal Value As String)
            mstrMeasObjectComment(intIndex) = Value
        End Set
    End Property

    Friend Property TestOperator() As String
        Get
            TestOperator = System.Convert.ToString(Microsoft.VisualBasic.Left(mstrTestOperator, 100))
        End Get
        Set(ByVal Value As String)
            mstrTestOperator = Value
        End Set
    End Property

    Friend Property AmbientTemperature() As String
        Get
            AmbientTemperature = System.Convert.ToString(Microsoft.VisualBasic.Left(mstrAmbientTemperature, 100))
        End Get
        Set(ByVal Value As String)
            mstrAmbientTemperature = Value
        End Set
    End Property
    Friend Property AmbientHumidity() As String
        Get
            AmbientHumidity = System.Convert.ToString(Microsoft.VisualBasic.Left(mstrAmbientHumidity, 100))
        End Get
        Set(ByVal Value As String)
            mstrAmbientHumidity = Value
        End Set
    End Property

    Friend Property MeasPosition(ByVal intIndex As Integer) As String
        Get
            MeasPosition = System.Convert.ToString(Microsoft.VisualBasic.Left(mstrMeasPosition(intIndex), 100))
        End Get
        Set(ByVal Value As String)
            mstrMeasPosition(intIndex) = Value
        End Set
    End Property

    Friend Property CouplingFactor() As String
        Get
            CouplingFactor = System.Convert.ToString(Microsoft.VisualBasic.Left(mstrCouplingFactor, 100))
        End Get
        Set(ByVal Value As String)
            mstrCouplingFactor = Value
        End Set
    End Property

    Friend Property MeasDate() As DateTime
        Get
            MeasDate = mdatMeasDate
        End Get
        Set(ByVal Value As DateTime)
            mdatMeasDate = Value
        End Set
    End Property

    Friend Property MeasPositionDate(ByVal intIndex As Integer) As DateTime
        Get
            MeasPositionDate = mdatMeasPositionDate(intIndex)
        End Get
        Set(ByVal Value As DateTime)
            mdatMeasPositionDate(intIndex) = Value
        End Set
    End Property

    Friend Property MeasDistance() As String
        Get
            MeasDistance = System.Convert.ToString(Microsoft.VisualBasic.Left(mstrMeasDistance, 100))
        End Get
        Set(ByVal Value As String)
            mstrMeasDistance = Value
        End Set
    End Property

    Friend Property OpConditions(ByVal intIndex As Integer) As String
        Get
            OpConditions = System.Convert.ToString(Microsoft.VisualBasic.Left(mstrOpConditions(intIndex), 100))
        End Get
        Set(ByVal Value As String)
            mstrOpConditions(intIndex) = Value
        End Set
    End Property

    Friend Property Comments(ByVal intIndex As Integer) As String
        Get
            Comments = System.Convert.ToString(Microsoft.VisualBasic.Left(mstrComments(intIndex), 100))
        End Get
        Set(ByVal Value As String)
            mstrComments(intIndex) = Value
        End Set
    End Property

    Friend Property MaxValuePos() As String
        Get
            MaxValuePos = System.Convert.ToString(Microsoft.VisualBasic.Left(mstrMaxValuePos, 100))
        End Get
        Set(ByVal Value As String)
            mstrMaxValuePos = Value
        End Set
    End Property

    ''' <summary>
    ''' PositionsCount is only stored; nothing here ties it to the 8500 positions the tables hold or
    ''' to how many have been filled.
    ''' </summary>
    Friend Property PositionsCount() As Integer
        Get
            PositionsCount = mintPositionsCount
        End Get
        Set(ByVal Value As Integer)
            mintPositionsCount = Value
        End Set
    End Property

    ''' <summary>
    ''' Fixed at 7, the same upper index the constructor uses when presetting EFMELFTotalValue,
    ''' FreqEFMELFValue and EFMVLFTotalValue.
    ''' </summary>
    Friend ReadOnly Property EFMPositionsCount() As Integer
        Get
            EFMPositionsCount = 7
        End Get
    End Property

    Friend Property TestInstruments(ByVal intIndex As Integer) As String
        Get
            TestInstruments = System.Convert.ToString(Microsoft.VisualBasic.Left(mstrTestInstruments(intIndex), 100))
        End Get
        Set(ByVal Value As String)
            mstrTestInstruments(intIndex) = Value
        End Set
    End Property


    ''' <summary>
    ''' Indexed by position number, 0 to 8500; unset positions read as an empty string.
    ''' </summary>
    Friend Property PosDescription(ByVal intPosNo As Integer) As String
        Get
            PosDescription = System.Convert.ToString(Microsoft.VisualBasic.Left(mstrPosDescription(intPosNo), 100))
        End Get
        Set(ByVal Value As String)
            mstrPosDescription(intPosNo) = Value
        End Set
    End Property


    ''' <summary>
    ''' intPosNo must be 0 to 8500 and intBandNo 0 to 2; other values throw IndexOutOfRangeException
    ''' from the array access, as in every two-index property below.
    ''' </summary>
    Friend Property BandStandardNo(ByVal intPosNo As Integer, ByVal intBandNo As Integer) As Integer
        Get
            BandStandardNo = mintBandStandardNo(intPosNo, intBandNo)
        End Get
        Set(ByVal Value As Integer)
            mintBandStandardNo(intPosNo, intBandNo) = Value
        End Set
    End Property

    Friend Property LowFreqLimit(ByVal intPosNo As Integer, ByVal intBandNo As Integer) As Integer
        Get
            LowFreqLimit = mintLowFreqLimit(intPosNo, intBandNo)
        End Get
        Set(ByVal Value As Integer)
            mintLowFreqLimit(intPosNo, intBandNo) = Value
        End Set
    End Property

    Friend Property HighFreqLimit(ByVal intPosNo As Integer, ByVal intBandNo As Integer) As Integer
        Get
            HighFreqLimit = mintHighFreqLimit(intPosNo, intBandNo)
        End Get
        Set(ByVal Value As Integer)
            mintHighFreqLimit(intPosNo, intBandNo) = Value
        End Set
    End Property

    Friend Property ZoomMode(ByVal intPosNo As Integer, ByVal intBandNo As Integer) As Integer
        Get
            ZoomMode = mintZoomMode(intPosNo, intBandNo)
        End Get
        Set(ByVal Value As Integer)
            mintZoomMode(intPosNo, intBandNo) = Value
        End Set
    End Property

    Friend Property RMSValue(ByVal intPosNo As Integer, ByVal intBandNo As Integer) As Single
        Get
            RMSValue = msngRMSValue(intPosNo, intBandNo)
        End Get
        Set(ByVal Value As Single)
            msngRMSValue(intPosNo, intBandNo) = Value
        End Set
    End Property

    Friend Property HighValue(ByVal intPosNo As Integer, ByVal intBandNo As Integer) As Single
        Get
            HighValue = msngHighValue(intPosNo, intBandNo)
        End Get
        Set(ByVal Value As Single)
            msngHighValue(intPosNo, intBandNo) = Value
        End Set
    End Property

    Friend Property SecondValue(ByVal intPosNo As Integer, ByVal intBandNo As Integer) As Single
        Get
            SecondValue = msngSecondValue(intPosNo, intBandNo)
        End Get
        Set(ByVal Value As Single)
            msngSecondValue(intPosNo, intBandNo) = Value
        End Set
    End Property

    ''' <summary>
    ''' The third index runs 0 to 295; unlike the other result tables these entries start at 0, not
    ''' -1.
    ''' </summary>
    Friend Property MeasValue(ByVal intPosNo As Integer, ByVal intBandNo As Integer, ByVal intIndex As Integer) As Integer
        Get
            MeasValue = mintMeasValue(intPosNo, intBandNo, intIndex)
        End Get
        Set(ByVal Value As Integer)
            mintMeasValue(intPosNo, intBandNo, intIndex) = Value
        End Set
    End Property

    Friend Property FreqHiValue(ByVal intPosNo As Integer, ByVal intBandNo As Integer) As Single
        Get
            FreqHiValue = msngFreqHiValue(intPosNo, intBandNo)
        End Get
        Set(ByVal Value As Single)
            msngFreqHiValue(intPosNo, intBandNo) = Value
        End Set
    End Property

    Friend Property FreqSecondValue(ByVal intPosNo As Integer, ByVal intBandNo As Integer) As Single
        Get
            FreqSecondValue = msngFreqSecondValue(intPosNo, intBandNo)
        End Get
        Set(ByVal Value As Single)
            msngFreqSecondValue(intPosNo, intBandNo) = Value
        End Set
    End Property

    Friend Property EFMELFTotalValue(ByVal intPosNo As Integer) As Single
        Get
            EFMELFTotalValue = msngEFMELFTotalValue(intPosNo)
        End Get
        Set(ByVal Value As Single)
            msngEFMELFTotalValue(intPosNo) = Value
        End Set
    End Property

    Friend Property FreqEFMELFValue(ByVal intPosNo As Integer) As Single
        Get
            FreqEFMELFValue = msngFreqEFMELFValue(intPosNo)
        End Get
        Set(ByVal Value As Single)
            msngFreqEFMELFValue(intPosNo) = Value
        End Set
    End Property

    Friend Property EFMVLFTotalValue(ByVal intPosNo As Integer) As Single
        Get
            EFMVLFTotalValue = msngEFMVLFTotalValue(intPosNo)
        End Get
        Set(ByVal Value As Single)
            msngEFMVLFTotalValue(intPosNo) = Value
        End Set
    End Property

    ''' <summary>
    ''' Indices 1 to 500 start at -1; index 0 starts at 0.
    ''' </summary>
    Friend Property EPValue(ByVal intIndex As Integer) As Single
        Get
            EPValue = msngEPValue(intIndex)
        End Get
        Set(ByVal Value As Single)
            msngEPValue(intIndex) = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored independently of the EPValue array; a count above 500 is accepted here but reading
    ''' that many values would go past the array.
    ''' </summary>
    Friend Property EPValueCount() As Integer
        Get
            EPValueCount = mintEPValueCount
        End Get
        Set(ByVal Value As Integer)
            mintEPValueCount = Value
        End Set
    End Property

    Friend Sub New()
        Dim intCnt As Integer

        ' The short text arrays get fixed sizes: description, object comment and comments 0 to 3,
        ' position and operating conditions 0 to 4, test instruments 0 to 2.
        ReDim mstrMeasObjectDescription(3)
        ReDim mstrMeasObjectComment(3)
        ReDim mstrMeasPosition(4)
        ReDim mstrOpConditions(4)
        ReDim mstrComments(3)
        ReDim mstrTestInstruments(2)

        ' Position-indexed arrays get upper bound 8500, so positions 1 to 8500 are usable and
        ' index 0 also exists.
        ReDim mstrPosDescription(8500)

        ReDim mdatMeasPositionDate(8500)

        ReDim mintBandStandardNo(8500, 2)
        ReDim mintLowFreqLimit(8500, 2)
        ReDim mintHighFreqLimit(8500, 2)
        ReDim mintZoomMode(8500, 2)

        ReDim msngRMSValue(8500, 2)
        ReDim msngHighValue(8500, 2)
        ReDim msngSecondValue(8500, 2)
        ReDim msngFreqHiValue(8500, 2)
        ReDim msngFreqSecondValue(8500, 2)

        ' This array holds 8501 × 3 × 296 = 7,548,888 Integers; at 4 bytes each it takes about 30
        ' MB for every instance constructed.
        ReDim mintMeasValue(8500, 2, 295)


        ReDim msngEFMELFTotalValue(7)
        ReDim msngFreqEFMELFValue(7)
        ReDim msngEFMVLFTotalValue(7)

        ReDim msngEPValue(500)

        ' Presets bands 1 and 2 of positions 1 to 8500 to -1 across the limit and result tables;
        ' position 0, band 0, BandStandardNo, ZoomMode and MeasValue keep their zero defaults.
        For intCnt = 1 To 8500
            mintLowFreqLimit(intCnt, 1) = -1
            mintLowFreqLimit(intCnt, 2) = -1
            mintHighFreqLimit(intCnt, 1) = -1
            mintHighFreqLimit(intCnt, 2) = -1
            msngRMSValue(intCnt, 1) = -1
            msngRMSValue(intCnt, 2) = -1
            msngHighValue(intCnt, 1) = -1
            msngHighValue(intCnt, 2) = -1
            msngSecondValue(intCnt, 1) = -1
            msngSecondValue(intCnt, 2) = -1
            msngFreqHiValue(intCnt, 1) = -1
            msngFreqHiValue(intCnt, 2) = -1
            msngFreqSecondValue(intCnt, 1) = -1
            msngFreqSecondValue(intCnt, 2) = -1
        Next intCnt

        ' Runs to 7, the EFMPositionsCount value, so all three EFM arrays start at -1 for
        ' positions 1 to 7.
        For intCnt = 1 To 7
            msngEFMELFTotalValue(intCnt) = -1
            msngFreqEFMELFValue(intCnt) = -1
            msngEFMVLFTotalValue(intCnt) = -1
        Next intCnt

        ' Presets the 500 usable EP slots to -1; EPValueCount is left at 0.
        For intCnt = 1 To 500
            msngEPValue(intCnt) = -1
        Next intCnt

    End Sub
End Class
