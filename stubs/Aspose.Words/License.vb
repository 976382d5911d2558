' Stand-in for the report library (Aspose.Words): its licence, written from the program's caller
' (Main). The document work of this stand-in is handed on to DocumentFormat.OpenXml; the licence
' is not: without the maker's licence the library refuses, and so does this stand-in, always.
Namespace Aspose.Words

    Public Class License

        ''' <summary>Always throws: no licence name, file, key or setting is accepted.</summary>
        Public Sub SetLicense(ByVal strLicenseName As String)
            Throw New InvalidOperationException("The report library licence '" & strLicenseName & "' is not accepted: this build has no licence for Aspose.Words.")
        End Sub

    End Class

End Namespace
