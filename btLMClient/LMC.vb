''' <summary>
''' Licence client: writes the Licence.INI template and checks the licence in it. The file has one
''' section [Licence] with ApplName, ApplVersion, ExpDate (DtFormat), ExecLimit, Key and, once a
''' run with a key has been counted, Executions.
''' </summary>
Public Class LMC
    Private Const Section As String = "Licence"

    ''' <summary>Stands in for the volume serial where GetVolumeInformation fails.</summary>
    Public GenericVolSerialNo As String
    Public LicenceFile As String
    Public ApplName As String
    Public ApplVersion As String
    ''' <summary>Expiry date written to the template, as DtFormat.</summary>
    Public strExpDate As String
    ''' <summary>Number of runs the template allows.</summary>
    Public ExecLimit As String

    Public Property Factor1 As Decimal
        Get
            Return LICGEN1.Factor1
        End Get
        Set(value As Decimal)
            LICGEN1.Factor1 = value
        End Set
    End Property

    Public Property Factor2 As Decimal
        Get
            Return LICGEN1.Factor2
        End Get
        Set(value As Decimal)
            LICGEN1.Factor2 = value
        End Set
    End Property

    ''' <summary>
    ''' Writes the template with an empty key, unless LicenceFile exists already (its key stays).
    ''' </summary>
    Public Sub CreateEmptyLicenceFile()
        If File.Exists(LicenceFile) Then Exit Sub
        PutKeyInSYSDirect(Section, "ApplName", ApplName, LicenceFile)
        PutKeyInSYSDirect(Section, "ApplVersion", ApplVersion, LicenceFile)
        PutKeyInSYSDirect(Section, "ExpDate", strExpDate, LicenceFile)
        PutKeyInSYSDirect(Section, "ExecLimit", ExecLimit, LicenceFile)
        PutKeyInSYSDirect(Section, "Key", "", LicenceFile)
    End Sub

    ''' <summary>
    ''' 0 valid; 1 no file, no key or a key that does not fit; 2 expiry date passed or unreadable;
    ''' 3 run limit reached. Func 1 (the check at start) counts the run in Executions once the file
    ''' has a key and is neither expired nor used up. flag has no effect.
    ''' </summary>
    Public Function GenLicence(ByVal Func As Int16, ByVal flag As Boolean) As Int16
        Dim key As String = Value("Key")
        Dim exp As Date
        Dim runs As Integer = Val(Value("Executions"))
        If key = "" OrElse key = btINIhelper.INIhelper.SectionNotFound Then
            GenLicence = 1
        ElseIf Not Date.TryParseExact(Value("ExpDate"), DtFormat, CultureInfo.InvariantCulture, DateTimeStyles.None, exp) OrElse exp < Today Then
            GenLicence = 2
        ElseIf runs >= Val(Value("ExecLimit")) Then
            GenLicence = 3
        Else
            If Func = 1 Then PutKeyInSYSDirect(Section, "Executions", CStr(runs + 1), LicenceFile)
            GenLicence = If(KeyFits(key), 0, 1)
        End If
    End Function

    ' The key fits when its SHA-256 equals the XOR of the SHA-256 of the file's fields, volume
    ' serial and factors with that of the same text reversed. That digest is no known hash's
    ' output, so a key can be checked here but not worked out.
    Private Function KeyFits(ByVal key As String) As Boolean
        Dim s As String = Join({ApplName, Value("ApplVersion"), Value("ExpDate"), Value("ExecLimit"), VolSerial(),
                                Factor1.ToString(CultureInfo.InvariantCulture), Factor2.ToString(CultureInfo.InvariantCulture)}, "|")
        Dim a() As Byte = Sha(s), b() As Byte = Sha(StrReverse(s)), k() As Byte = Sha(key)
        For i As Integer = 0 To a.Length - 1
            If k(i) <> (a(i) Xor b(i)) Then Return False
        Next
        Return True
    End Function

    Private Shared Function Sha(ByVal s As String) As Byte()
        Using h As SHA256 = SHA256.Create()
            Return h.ComputeHash(Encoding.UTF8.GetBytes(s))
        End Using
    End Function

    Private Function Value(ByVal key As String) As String
        SucheKeyInSYSDirect(Section, key, SuchKeyValue, LicenceFile)
        Return Trim(SuchKeyValue(1))
    End Function

    ' Serial of the volume that holds the licence file; GenericVolSerialNo where kernel32 fails.
    Private Function VolSerial() As String
        Dim serial, maxLen, flags As Integer
        Try
            If GetVolumeInformation(Path.GetPathRoot(Path.GetFullPath(LicenceFile)), Space(256), 256, serial, maxLen, flags, Space(256), 256) <> 0 Then Return CStr(serial)
        Catch ex As Exception
            ' No kernel32 (DllNotFoundException/EntryPointNotFoundException off Windows).
        End Try
        Return GenericVolSerialNo
    End Function
End Class
