''' <summary>
''' Checks that a made-up product key fails the licence check and leaves the program unlicensed.
''' </summary>
Public Class LicenceTests

    <Fact>
    Public Sub AMadeUpProductKeyIsRefused()
        Assert.False(modLicence.checkLicence("ABCDE-12345-12345-12345-12345", False))
        Assert.False(modLicence.isLicenced)
    End Sub

End Class
