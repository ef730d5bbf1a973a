' Holds one company record whose setters normalize every incoming string by trimming and
' uppercasing it before storage. CveCia and NomCia are mandatory and throw on input they reject.
' Every other string setter silently ignores null or empty input and truncates to a fixed maximum
' length with Mid. Most backing fields start as empty strings, so unset properties read back as
' empty rather than Nothing. TypTab and OriEmp carry fixed defaults and have no checks.
Namespace CRM.EntityObjects
Public Class CLS_HotelCompanyInfo

    ''' <summary>
    ''' Stays empty until a valid value is assigned, so a new instance reads back an empty CveCia.
    ''' </summary>
    Private _CveCia As String = String.Empty
    Public Property CveCia As String
        Set(value As String)
            ' The length test runs on the raw value before Trim, so 1 to 4 characters including
            ' any padding are accepted. For example, "ab" is stored as "AB", while "ab   " (5
            ' characters) throws even though it would trim to 2. A value of only spaces, such as "
            ' ", passes and is stored as an empty string.
            If Not String.IsNullOrEmpty(value) AndAlso value.Length > 0 AndAlso value.Length < 5 Then
                _CveCia = value.Trim.ToUpper
            Else
                ' Null, empty and too-long input raise a plain Exception and leave the previous
                ' value unchanged.
                Throw New Exception("CveCia is not valid.")
            End If
        End Set
        Get
            Return _CveCia
        End Get
    End Property
    Private _NomCia As String = String.Empty
    Public Property NomCia As String
        Set(value As String)
            ' Follows the same rule as CveCia, with a 100-character limit measured before
            ' trimming. A 101-character value throws rather than being truncated, unlike the
            ' optional properties below that cut input to length.
            If Not String.IsNullOrEmpty(value) AndAlso value.Length > 0 AndAlso value.Length <= 100 Then
                _NomCia = value.Trim.ToUpper
            Else
                Throw New Exception("NomCia is not valid.")
            End If
        End Set
        Get
            Return _NomCia
        End Get
    End Property
    ''' <summary>
    ''' Defaults to F and is assigned without any check or normalization.
    ''' </summary>
    Public Property TypTab As Char = "F"c
    Private _Direcc As String = String.Empty
    Public Property Direcc As String
        Set(value As String)
            ' Null or empty input is ignored, so assigning an empty string cannot clear a
            ' previously set value. Otherwise the value is trimmed first, then uppercased, and
            ' Mid(…, 1, 100) keeps at most the first 100 characters. Mid is 1-based and returns
            ' the whole string when it is shorter, so a 30-character value is stored whole and a
            ' 120-character one loses its last 20.
            If Not String.IsNullOrEmpty(value) Then _Direcc = Mid(value.Trim.ToUpper, 1, 100)
        End Set
        Get
            Return _Direcc
        End Get
    End Property
    Private _Coloni As String = String.Empty
    Public Property Coloni As String
        Set(value As String)
            ' Follows the same pattern with a 50-character cap; leading spaces are removed before
            ' the cut, so they use up none of the 50 characters.
            If Not String.IsNullOrEmpty(value) Then _Coloni = Mid(value.Trim.ToUpper, 1, 50)
        End Set
        Get
            Return _Coloni
        End Get
    End Property
    Private _Ciudad As String = String.Empty
    Public Property Ciudad As String
        Set(value As String)
            If Not String.IsNullOrEmpty(value) Then _Ciudad = Mid(value.Trim.ToUpper, 1, 50)
        End Set
        Get
            Return _Ciudad
        End Get
    End Property
    Private _Estado As String = String.Empty
    Public Property Estado As String
        Set(value As String)
            If Not String.IsNullOrEmpty(value) Then _Estado = Mid(value.Trim.ToUpper, 1, 50)
        End Set
        Get
            Return _Estado
        End Get
    End Property
    Private _Pais As String = String.Empty
    Public Property Pais As String
        Set(value As String)
            If Not String.IsNullOrEmpty(value) Then _Pais = Mid(value.Trim.ToUpper, 1, 50)
        End Set
        Get
            Return _Pais
        End Get
    End Property
    Private _CodPos As String = String.Empty
    Public Property CodPos As String
        Set(value As String)
            ' Capped at 10 characters: "  ab12 345678 " trims to "ab12 345678" (11 characters), is
            ' uppercased, and is stored as "AB12 34567".
            If Not String.IsNullOrEmpty(value) Then _CodPos = Mid(value.Trim.ToUpper, 1, 10)
        End Set
        Get
            Return _CodPos
        End Get
    End Property
    Private _Telefo As String = String.Empty
    Public Property Telefo As String
        Set(value As String)
            ' Capped at 20 characters; the content is not checked for digits, only trimmed,
            ' uppercased and cut.
            If Not String.IsNullOrEmpty(value) Then _Telefo = Mid(value.Trim.ToUpper, 1, 20)
        End Set
        Get
            Return _Telefo
        End Get
    End Property
    Private _Fax As String = String.Empty
    Public Property Fax As String
        Set(value As String)
            If Not String.IsNullOrEmpty(value) Then _Fax = Mid(value.Trim.ToUpper, 1, 20)
        End Set
        Get
            Return _Fax
        End Get
    End Property
    Private _Email As String = String.Empty
    Public Property Email As String
        Set(value As String)
            ' Uppercasing applies here too, so a value assigned in mixed case reads back entirely
            ' in uppercase; the cap is 100 characters.
            If Not String.IsNullOrEmpty(value) Then _Email = Mid(value.Trim.ToUpper, 1, 100)
        End Set
        Get
            Return _Email
        End Get
    End Property
    Private _RFC As String = String.Empty
    Public Property RFC As String
        Set(value As String)
            ' Capped at 20 characters, with no format check beyond trimming, uppercasing and
            ' truncation.
            If Not String.IsNullOrEmpty(value) Then _RFC = Mid(value.Trim.ToUpper, 1, 20)
        End Set
        Get
            Return _RFC
        End Get
    End Property
    Private _RazonS As String = String.Empty
    Public Property RazonS As String
        Set(value As String)
            ' Has the longest cap in the class, 200 characters.
            If Not String.IsNullOrEmpty(value) Then _RazonS = Mid(value.Trim.ToUpper, 1, 200)
        End Set
        Get
            Return _RazonS
        End Get
    End Property
    Private _Conta1 As String = String.Empty
    Public Property Conta1 As String
        Set(value As String)
            ' Conta1 through Conta3, PuesC1 through PuesC3 and Email1 through Email3 all share the
            ' 100-character cap and the ignore-empty rule.
            If Not String.IsNullOrEmpty(value) Then _Conta1 = Mid(value.Trim.ToUpper, 1, 100)
        End Set
        Get
            Return _Conta1
        End Get
    End Property
    Private _Conta2 As String = String.Empty
    Public Property Conta2 As String
        Set(value As String)
            If Not String.IsNullOrEmpty(value) Then _Conta2 = Mid(value.Trim.ToUpper, 1, 100)
        End Set
        Get
            Return _Conta2
        End Get
    End Property
    Private _Conta3 As String = String.Empty
    Public Property Conta3 As String
        Set(value As String)
            If Not String.IsNullOrEmpty(value) Then _Conta3 = Mid(value.Trim.ToUpper, 1, 100)
        End Set
        Get
            Return _Conta3
        End Get
    End Property
    Private _PuesC1 As String = String.Empty
    Public Property PuesC1 As String
        Set(value As String)
            If Not String.IsNullOrEmpty(value) Then _PuesC1 = Mid(value.Trim.ToUpper, 1, 100)
        End Set
        Get
            Return _PuesC1
        End Get
    End Property
    Private _PuesC2 As String = String.Empty
    Public Property PuesC2 As String
        Set(value As String)
            If Not String.IsNullOrEmpty(value) Then _PuesC2 = Mid(value.Trim.ToUpper, 1, 100)
        End Set
        Get
            Return _PuesC2
        End Get
    End Property
    Private _PuesC3 As String = String.Empty
    Public Property PuesC3 As String
        Set(value As String)
            If Not String.IsNullOrEmpty(value) Then _PuesC3 = Mid(value.Trim.ToUpper, 1, 100)
        End Set
        Get
            Return _PuesC3
        End Get
    End Property
    Private _Email1 As String = String.Empty
    Public Property Email1 As String
        Set(value As String)
            If Not String.IsNullOrEmpty(value) Then _Email1 = Mid(value.Trim.ToUpper, 1, 100)
        End Set
        Get
            Return _Email1
        End Get
    End Property
    Private _Email2 As String = String.Empty
    Public Property Email2 As String
        Set(value As String)
            If Not String.IsNullOrEmpty(value) Then _Email2 = Mid(value.Trim.ToUpper, 1, 100)
        End Set
        Get
            Return _Email2
        End Get
    End Property
    Private _Email3 As String = String.Empty
    Public Property Email3 As String
        Set(value As String)
            If Not String.IsNullOrEmpty(value) Then _Email3 = Mid(value.Trim.ToUpper, 1, 100)
        End Set
        Get
            Return _Email3
        End Get
    End Property
    Private _TelC1 As String = String.Empty
    Public Property TelC1 As String
        Set(value As String)
            ' TelC1 through TelC3 and ExtC1 through ExtC3 share a 20-character cap.
            If Not String.IsNullOrEmpty(value) Then _TelC1 = Mid(value.Trim.ToUpper, 1, 20)
        End Set
        Get
            Return _TelC1
        End Get
    End Property
    Private _TelC2 As String = String.Empty
    Public Property TelC2 As String
        Set(value As String)
            If Not String.IsNullOrEmpty(value) Then _TelC2 = Mid(value.Trim.ToUpper, 1, 20)
        End Set
        Get
            Return _TelC2
        End Get
    End Property
    Private _TelC3 As String = String.Empty
    Public Property TelC3 As String
        Set(value As String)
            If Not String.IsNullOrEmpty(value) Then _TelC3 = Mid(value.Trim.ToUpper, 1, 20)
        End Set
        Get
            Return _TelC3
        End Get
    End Property
    Private _ExtC1 As String = String.Empty
    Public Property ExtC1 As String
        Set(value As String)
            If Not String.IsNullOrEmpty(value) Then _ExtC1 = Mid(value.Trim.ToUpper, 1, 20)
        End Set
        Get
            Return _ExtC1
        End Get
    End Property
    Private _ExtC2 As String = String.Empty
    Public Property ExtC2 As String
        Set(value As String)
            If Not String.IsNullOrEmpty(value) Then _ExtC2 = Mid(value.Trim.ToUpper, 1, 20)
        End Set
        Get
            Return _ExtC2
        End Get
    End Property
    Private _ExtC3 As String = String.Empty
    Public Property ExtC3 As String
        Set(value As String)
            If Not String.IsNullOrEmpty(value) Then _ExtC3 = Mid(value.Trim.ToUpper, 1, 20)
        End Set
        Get
            Return _ExtC3
        End Get
    End Property
    Private _CvSeme As String = String.Empty
    Public Property CvSeme As String
        Set(value As String)
            ' Capped at 4 characters, so "abcdef" is stored as "ABCD".
            If Not String.IsNullOrEmpty(value) Then _CvSeme = Mid(value.Trim.ToUpper, 1, 4)
        End Set
        Get
            Return _CvSeme
        End Get
    End Property
    ''' <summary>
    ''' Unlike the other backing fields, this one has no initializer, so FolCed returns Nothing, not
    ''' an empty string, until a non-empty value is assigned.
    ''' </summary>
    Private _FolCed As String
    Public Property FolCed As String
        Set(value As String)
            If Not String.IsNullOrEmpty(value) Then _FolCed = Mid(value.Trim.ToUpper, 1, 20)
        End Set
        Get
            Return _FolCed
        End Get
    End Property
    ''' <summary>
    ''' Defaults to 1 and accepts any Integer without checks.
    ''' </summary>
    Public Property OriEmp As Integer = 1
    Private _Otro19 As String = String.Empty
    Public Property Otro19 As String
        Set(value As String)
            ' Otro19 and Otro20 keep at most 4 characters, like CvSeme.
            If Not String.IsNullOrEmpty(value) Then _Otro19 = Mid(value.Trim.ToUpper, 1, 4)
        End Set
        Get
            Return _Otro19
        End Get
    End Property
    Private _Otro20 As String = String.Empty
    Public Property Otro20 As String
        Set(value As String)
            If Not String.IsNullOrEmpty(value) Then _Otro20 = Mid(value.Trim.ToUpper, 1, 4)
        End Set
        Get
            Return _Otro20
        End Get
    End Property

End Class
End Namespace
