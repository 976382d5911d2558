Imports System.Reflection
Imports BelreRio.PelsalixGlobal
Imports BelreRio.MFMAccess

''' <summary>
''' The TCO-test measurement form (opened by nothing in this edition), built behind the licence
''' on a measurement stored through MFMAccess.
''' </summary>
Public Class TCOTests
    Implements IDisposable

    ''' <summary>
    ''' The form is held in a field so Dispose can release it even if a test fails partway.
    ''' </summary>
    Private frmTCO As frmMeasurementTCOTest

    Public Sub Dispose() Implements IDisposable.Dispose
        If frmTCO IsNot Nothing Then frmTCO.Dispose()
        StopProgram()
    End Sub

    ''' <summary>Stores a TCO '99 measurement and opens it as the TCO search form does.</summary>
    Private Sub OpenStoredMeasurement()
        Dim intPosNo As Integer

        StartProgram(NewDatabase("TCO"))
        ' Standard slot 1 is named here and selected by MeasStandardNo = 1, so the form's title
        ' reads "according to TCO '99".
        gstrTCOStandard(1) = "TCO '99"
        gclsCurrentMeasurement = New clsMeasurement
        gclsCurrentMeasurement.MeasStandardNo = 1
        gclsCurrentMeasurement.Description = "Monitor"
        gclsCurrentMeasurement.MeasDate = New Date(2024, 3, 1)
        gclsCurrentMeasurement.PositionsCount = 57
        For intPosNo = 1 To 57
            ' Band 1 holds position + 0.25 and band 2 holds position / 10. Position 5 gets 5.25
            ' and 0.5, and position 43 gets 43.25 and 4.3.
            gclsCurrentMeasurement.RMSValue(intPosNo, 1) = intPosNo + 0.25F
            gclsCurrentMeasurement.RMSValue(intPosNo, 2) = intPosNo / 10.0F
        Next
        For intPosNo = 1 To 7
            ' The seven EFM rows get ELF 10 * row, frequency 50 and VLF 0.5 * row. Row 7 gives 70
            ' and 3.5.
            gclsCurrentMeasurement.EFMELFTotalValue(intPosNo) = 10 * intPosNo
            gclsCurrentMeasurement.FreqEFMELFValue(intPosNo) = 50
            gclsCurrentMeasurement.EFMVLFTotalValue(intPosNo) = 0.5F * intPosNo
        Next
        gclsCurrentMeasurement.EPValueCount = 3
        gclsCurrentMeasurement.EPValue(1) = 1.5F
        gclsCurrentMeasurement.EPValue(2) = 0.75F
        gclsCurrentMeasurement.EPValue(3) = 0.25F
        MeasurementWrite()
        BandWrite(1)
        BandWrite(2)
        EPValueWrite()

        ' Only the stored IDNo is kept in a fresh measurement, so the grids are filled from what
        ' the form reads from the database, not from the values set above.
        Dim lngIDNo As Long = gclsCurrentMeasurement.IDNo
        gclsCurrentMeasurement = New clsMeasurement
        gclsCurrentMeasurement.IDNo = lngIDNo
        frmTCO = New frmMeasurementTCOTest
        frmTCO.MdiParent = gfrmMain
        frmTCO.Show()
        ' DoEvents lets the form's load and grid filling run before the grids are read.
        Application.DoEvents()
    End Sub

    Private Function Grid(ByVal strName As String) As DataGridView
        ' The search covers all nested controls. Index 0 takes the first match and throws if there
        ' is none.
        Return CType(frmTCO.Controls.Find(strName, True)(0), DataGridView)
    End Function

    Private Function CallMember(ByVal strName As String, ParamArray objArgs() As Object) As Object
        ' The private instance methods of the form are reached by reflection. The result comes
        ' back as Object, and an exception thrown inside is wrapped in a
        ' TargetInvocationException.
        Return GetType(frmMeasurementTCOTest).GetMethod(strName, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frmTCO, objArgs)
    End Function

    <Fact>
    Public Sub StoredMeasurementFillsTheThreeGrids()
        OpenStoredMeasurement()

        Assert.Contains("Monitor according to TCO '99", frmTCO.Text)
        ' Row 5 is 22,5° at 500mm: -300mm, Center and +300mm are positions 5, 24 and 43.
        Dim rowMFM As DataGridViewRow = Grid("dgridMFMResults").Rows(4)
        Assert.Equal(Format(5.25, "0.0"), rowMFM.Cells("Down1").Value)
        Assert.Equal(Format(0.5, "0.0"), rowMFM.Cells("Down2").Value)
        Assert.Equal(Format(24.25, "0.0"), rowMFM.Cells("Center1").Value)
        ' Up2 is band 2 of position 43, 43 / 10 = 4.3.
        Assert.Equal(Format(4.3, "0.0"), rowMFM.Cells("Up2").Value)
        Assert.Equal("---", Grid("dgridMFMResults").Rows(0).Cells("Down2").Value)
        ' EFM: ELF and its frequency for rows 1 to 4, VLF for all seven.
        Assert.Equal(Format(40, "0.0"), Grid("dgridEFMResults").Rows(3).Cells("Band1").Value)
        Assert.Equal("-", Grid("dgridEFMResults").Rows(6).Cells("Band1").Value)
        ' Row 7's VLF value is 0.5 * 7 = 3.5.
        Assert.Equal(Format(3.5, "0.0"), Grid("dgridEFMResults").Rows(6).Cells("Band2").Value)
        ' EP: one row per value, 3 seconds apart.
        Assert.Equal(3, Grid("dgridEPResults").Rows.Count)
        ' The third value sits at 3 * 3 = 9 seconds, written with three digits as "009".
        Assert.Equal("009", Grid("dgridEPResults").Rows(2).Cells("Time").Value)
        Assert.Equal(Format(0.25, "0.00"), Grid("dgridEPResults").Rows(2).Cells("Evalue").Value)
    End Sub

    <Fact>
    Public Sub UpsideDownReversesTheAnglesOfEachRow()
        OpenStoredMeasurement()

        ' Position 5 maps to 19, whose angle is 337,5°. Positions 12 and 4 map to themselves, and
        ' 57 maps to 43.
        Assert.Equal(19, CallMember("ReversePositionIndex", 5))
        Assert.Equal("337,5°", gstrTCOPosDegrees(CInt(CallMember("ReversePositionIndex", 5))))
        Assert.Equal(12, CallMember("ReversePositionIndex", 12))
        Assert.Equal(4, CallMember("ReversePositionIndex", 4))
        Assert.Equal(43, CallMember("ReversePositionIndex", 57))
        For intPosNo As Integer = 1 To 57
            ' Applying the mapping twice returns every one of the 57 positions, so it is its own
            ' inverse.
            Assert.Equal(intPosNo, CallMember("ReversePositionIndex", CallMember("ReversePositionIndex", intPosNo)))
        Next
        ' Meter 1 at turntable position 5: normally -300mm at 22,5°, upside down +300mm at 337,5°.
        gUSB4761Config.ScreenPosition = 1
        Assert.Equal(5, CallMember("USBDevisionSelection", 1, 5))
        gUSB4761Config.ScreenPosition = 2
        Assert.Equal(57, CallMember("USBDevisionSelection", 1, 5))
    End Sub

    <Fact>
    Public Sub CSVFilesHoldOneLinePerPosition()
        OpenStoredMeasurement()
        Dim strFile As String = Path.Combine(Folder, "TCO" & gclsCurrentMeasurement.IDNo.ToString)
        ' File.Delete raises no error for a missing file. Deleting first means the counted lines
        ' come from this call alone.
        File.Delete(strFile & "_MFM.csv")
        File.Delete(strFile & "_EFM.csv")

        CallMember("CSVWriteFiles")

        Dim strMFM() As String = File.ReadAllLines(strFile & "_MFM.csv")
        Assert.Equal(57, strMFM.Length)
        ' Fields are separated by ";". Position 1 gives band values 1.25 and 1 / 10 = 0.1.
        Assert.Equal("1;-300mm;0°;300mm;EUT Off;" & Format(1.25, "0.0") & ";" & Format(0.1, "0.0"), strMFM(0))
        Assert.Equal("24;Center;22,5°;500mm;EUT On;" & Format(24.25, "0.0") & ";" & Format(2.4, "0.0"), strMFM(23))
        Dim strEFM() As String = File.ReadAllLines(strFile & "_EFM.csv")
        Assert.Equal(7, strEFM.Length)
        ' EFM row 7 carries ELF 70, frequency 50 and VLF 3.5.
        Assert.Equal("7;270°;500mm;EUT On;" & Format(70, "0.0") & ";" & Format(50, "0.0") & ";" & Format(3.5, "0.0"), strEFM(6))
    End Sub

End Class
