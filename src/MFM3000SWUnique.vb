''' <summary>
''' Build-wide constants set per edition before release; only the MFM3000 flag is True here.
''' </summary>
Module MFM3000SWUnique

    Const cstrModule As String = "MFM3000SWUnique"

    ' release/flag variables to be changed bebefore program release
    Friend Const gcstrProductName As String = "MFM 3000 Software" ' should be the same as defined in assemblyinfo.vb AssemblyProduct
    Friend Const gcflagMFM3000Version As Boolean = True
    Friend Const gcflagMFMTCOTestVersion As Boolean = False
    Friend Const gcflagMFMTCOTestMultiVersion As Boolean = False

End Module
