Imports btLMClient

''' <summary>
''' btLMClient.LMC: the Licence.INI template and the answers of GenLicence without a valid key.
''' </summary>
Public Class LMCTests

    ''' <summary>
    ''' GetTempFileName creates an empty file; deleting it leaves a unique path with no file, so
    ''' each LMC starts without a licence file, with an expiry one day ahead and a run limit of 5.
    ''' </summary>
    Private Shared Function NewLMC() As LMC
        Dim ini As String = Path.GetTempFileName()
        File.Delete(ini)
        Return New LMC With {.LicenceFile = ini, .GenericVolSerialNo = "4969773161", .ApplName = "valdaFen",
            .ApplVersion = "01.02", .strExpDate = Today.AddDays(1).ToString("dd.MM.yyyy"), .ExecLimit = "5"}
    End Function

    <Fact>
    Public Sub CreateEmptyLicenceFile_WritesTheTemplate_AndKeepsAnExistingFile()
        Dim lic As LMC = NewLMC()
        lic.CreateEmptyLicenceFile()
        ' The template has six lines in this order, with the expiry taken from strExpDate and Key
        ' left empty.
        Assert.Equal({"[Licence]", "ApplName=valdaFen", "ApplVersion=01.02", "ExpDate=" & lic.strExpDate, "ExecLimit=5", "Key="},
                     File.ReadAllLines(lic.LicenceFile))

        mdlLMC.PutKeyInSYSDirect("Licence", "Key", "NOT-A-KEY", lic.LicenceFile)
        ' A second call on a file that already holds a key leaves that key in place instead of
        ' writing the template again.
        lic.CreateEmptyLicenceFile()
        Assert.Contains("Key=NOT-A-KEY", File.ReadAllLines(lic.LicenceFile))
    End Sub

    <Fact>
    Public Sub GenLicence_AnswersInvalid_ForAMissingFile_AndForTheKeylessTemplate()
        Dim lic As LMC = NewLMC()
        ' Both cases answer 1: first no file exists, then the file exists but its Key is empty.
        Assert.Equal(1S, lic.GenLicence(1, False))
        lic.CreateEmptyLicenceFile()
        Assert.Equal(1S, lic.GenLicence(1, False))
    End Sub

    <Fact>
    Public Sub GenLicence_AnswersExpired_WhenTheExpiryDateHasPassed()
        Dim lic As LMC = NewLMC()
        lic.strExpDate = Today.AddDays(-1).ToString("dd.MM.yyyy")
        lic.CreateEmptyLicenceFile()
        mdlLMC.PutKeyInSYSDirect("Licence", "Key", "NOT-A-KEY", lic.LicenceFile)
        ' With yesterday's date the answer is 2 rather than the 1 that the same unfitting key
        ' gives in the other tests.
        Assert.Equal(2S, lic.GenLicence(1, False))
    End Sub

    <Fact>
    Public Sub GenLicence_CountsARunAtStart_ThenAnswersRunLimitReached()
        Dim lic As LMC = NewLMC()
        lic.CreateEmptyLicenceFile()
        mdlLMC.PutKeyInSYSDirect("Licence", "Key", "NOT-A-KEY", lic.LicenceFile)
        mdlLMC.PutKeyInSYSDirect("Licence", "Executions", "4", lic.LicenceFile)
        ' The bogus key does not fit, but the run is counted and reaches the limit of 5.
        Assert.Equal(1S, lic.GenLicence(1, False))
        ' The second call finds the count at the limit of 5 and answers 3 instead of the 1 of the
        ' first call.
        Assert.Equal(3S, lic.GenLicence(1, False))
    End Sub

End Class
