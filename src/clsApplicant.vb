''' <summary>
''' Keeps a list of applicants as parallel arrays, one per field, where the same index in every
''' array describes one entry. The constructor sizes each array to indices 0 to 100. Each indexed
''' property reads or writes one slot without a bounds check, so an index outside 0 to 100 throws.
''' String getters return at most the first 100 characters, and an unset slot reads as an empty
''' string.
''' </summary>
Class clsApplicant
    Private Const mstrMODULENAME As String = "clsApplicant"

    ' local variable(s) to hold property value(s)
    Private mintIDNo() As Integer
    Private mintItemCount As Integer
    Private mstrCompanyName() As String 'local copy
    Private mstrDepartment() As String 'local copy
    Private mstrAdress() As String 'local copy

    Private mstrCity() As String 'local copy
    Private mstrCountry() As String 'local copy

    Public Sub New()
        ReDim mintIDNo(100)
        ReDim mstrCompanyName(100)
        ReDim mstrDepartment(100)
        ReDim mstrAdress(100)
        ReDim mstrCity(100)
        ReDim mstrCountry(100)
    End Sub

    ''' <summary>
    ''' Being the Default property, obj(i) on an instance means IDNo(i) and returns the ID stored in
    ''' slot i.
    ''' </summary>
    Default Friend Property IDNo(ByVal intIndex As Integer) As Integer
        Get
            IDNo = mintIDNo(intIndex)
        End Get
        Set(ByVal Value As Integer)
            mintIDNo(intIndex) = Value
        End Set
    End Property


    Friend Property CompanyName(ByVal intIndex As Integer) As String
        Get
            ' Left keeps the first 100 characters, so a 150-character name set here reads back as
            ' its first 100 while the full text stays in the array.
            CompanyName = System.Convert.ToString(Microsoft.VisualBasic.Left(mstrCompanyName(intIndex), 100))
        End Get
        Set(ByVal Value As String)
            mstrCompanyName(intIndex) = Value
        End Set
    End Property

    Friend Property Department(ByVal intIndex As Integer) As String
        Get
            Department = System.Convert.ToString(Microsoft.VisualBasic.Left(mstrDepartment(intIndex), 100))
        End Get
        Set(ByVal Value As String)
            mstrDepartment(intIndex) = Value
        End Set
    End Property

    Friend Property Adress(ByVal intIndex As Integer) As String
        Get
            Adress = System.Convert.ToString(Microsoft.VisualBasic.Left(mstrAdress(intIndex), 100))
        End Get
        Set(ByVal Value As String)
            mstrAdress(intIndex) = Value
        End Set
    End Property

    Friend Property City(ByVal intIndex As Integer) As String
        Get
            City = System.Convert.ToString(Microsoft.VisualBasic.Left(mstrCity(intIndex), 100))
        End Get
        Set(ByVal Value As String)
            mstrCity(intIndex) = Value
        End Set
    End Property

    Friend Property Country(ByVal intIndex As Integer) As String
        Get
            Country = System.Convert.ToString(Microsoft.VisualBasic.Left(mstrCountry(intIndex), 100))
        End Get
        Set(ByVal Value As String)
            mstrCountry(intIndex) = Value
        End Set
    End Property

    ''' <summary>
    ''' ItemCount is stored apart from the arrays; nothing here keeps it in step with the filled
    ''' slots or limits it to 100.
    ''' </summary>
    Friend Property ItemCount() As Integer
        Get
            ItemCount = mintItemCount
        End Get
        Set(ByVal Value As Integer)
            mintItemCount = Value
        End Set
    End Property
   
End Class
