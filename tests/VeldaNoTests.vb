Imports System.Xml

Public Class VeldaNoTests

    <Fact>
    Public Sub EndorseBothIsFrontAndBack()
        Assert.Equal(VeldaNo.ProcessEndorse.Both, VeldaNo.ProcessEndorse.Front Or VeldaNo.ProcessEndorse.Back)
    End Sub

End Class
