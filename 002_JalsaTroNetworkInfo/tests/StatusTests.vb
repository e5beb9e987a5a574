''' <summary>
''' Checks that the IPv4 status list includes the loopback address, with its network/mask text and
''' its broadcast address.
''' </summary>
Public Class StatusTests

    <Fact>
    Public Sub LoopbackIsListedWithItsRange()
        ' First throws when no listed status has the loopback address, so a missing entry fails
        ' the test here.
        Dim loopback As Status.IpStatus = Status.GetAllIPv4Status.First(Function(s) s.IpAddress.Equals(IPAddress.Loopback))
        Assert.Equal("127.0.0.0/255.0.0.0", loopback.ToString)
        Assert.Equal(IPAddress.Parse("127.255.255.255"), loopback.BroadcastAddress)
    End Sub

End Class
