''' <summary>
''' Checks how the licence check reads the machine-wide licence file and how the feature list
''' becomes flags. The first test deletes and rewrites the real file at that path, so it cannot
''' share a run with anything that needs a valid licence.
''' </summary>
Public Class LicenseTests

    Private Shared ReadOnly LicenseFile As String = Path.Combine(
        Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "TEANavigator", "navigator.lic")

    <Fact>
    Public Sub MissingFileGivesMissingAndABadSignatureGivesInvalid()
        If File.Exists(LicenseFile) Then File.Delete(LicenseFile)
        Dim rec As LicenseManagerSimple.LicenseRecord = Nothing
        ' With no file at the path, GetLicenseMode reports Missing before it reads anything.
        Assert.Equal(LicenseManagerSimple.LicenseMode.Missing, LicenseManagerSimple.GetLicenseMode(rec))

        Directory.CreateDirectory(Path.GetDirectoryName(LicenseFile))
        ' The file has a leading blank line and a signature that does not verify. The mode must be
        ' Invalid, and rec must stay Nothing rather than hold the parsed fields.
        File.WriteAllText(LicenseFile, vbCrLf & "UserName=A;Features=ST,AI;Expiry=2099-01-01;Sig=AAAA" & vbCrLf)
        Try
            Assert.Equal(LicenseManagerSimple.LicenseMode.Invalid, LicenseManagerSimple.GetLicenseMode(rec))
            Assert.Null(rec)
        Finally
            File.Delete(LicenseFile)
        End Try
    End Sub

    <Fact>
    Public Sub FeaturesAreSplitTrimmedAndCaseBlind()
        ' Entries are split on commas, trimmed and matched without regard to case, and the empty
        ' entry is ignored. RawFeatures keeps only the outer trim.
        LicenseState.InitializeFromRecord(New LicenseManagerSimple.LicenseRecord With {.Features = " ST, ai,,INV "})
        Assert.True(LicenseState.HasAI)
        Assert.True(LicenseState.HasInvestors)
        Assert.False(LicenseState.HasIE)
        Assert.Equal("ST, ai,,INV", LicenseState.RawFeatures)

        ' A blank list still grants Standard.
        LicenseState.InitializeFromRecord(New LicenseManagerSimple.LicenseRecord With {.Features = "  "})
        Assert.True(LicenseState.HasStandard)
        Assert.False(LicenseState.HasAI)
    End Sub
End Class
