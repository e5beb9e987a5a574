''' <summary>
''' Runs inside the scanner namespace of tests/testnet.sh, which tests/run exports as TESTNET_*:
''' a peer with a known MAC running Samba, and an address that nothing uses.
''' </summary>
Public Class TestNetworkTests

    Private ReadOnly peerIP As String = Environment.GetEnvironmentVariable("TESTNET_PEER_IP")
    Private ReadOnly unusedIP As String = Environment.GetEnvironmentVariable("TESTNET_UNUSED_IP")

    <Fact>
    Public Sub MacOfThePeerAndOfAnUnusedAddress()
        Assert.Equal(Environment.GetEnvironmentVariable("TESTNET_PEER_MAC"), Mac.GetPhysicalAddress(peerIP))
        Assert.Equal("Error or Unknown", Mac.GetPhysicalAddress(unusedIP))
    End Sub

    <Fact>
    Public Sub NbtInfoOfThePeer()
        Dim info As Nbt.NbtInfo = Nbt.GetNbtInfo(IPAddress.Parse(peerIP))
        Assert.Equal(Environment.GetEnvironmentVariable("TESTNET_PEER_NAME"), info.ComputerName)
        Assert.Equal(Environment.GetEnvironmentVariable("TESTNET_PEER_GROUP"), info.WorkGroup)
        Assert.Equal("NT 6.1", info.OS)
    End Sub

    <Fact>
    Public Sub NbtInfoStaysEmptyWithoutSamba()
        Dim info As Nbt.NbtInfo = Nbt.GetNbtInfo(unusedIP)
        Assert.Equal(unusedIP, info.IP)
        Assert.Null(info.ComputerName)
        Assert.Null(info.WorkGroup)
        ' A failed call leaves the buffer pointer zero, which reads as platform 0: an empty OS.
        Assert.Equal("", info.OS)
    End Sub

    <Fact>
    Public Sub RemotePortOfThePeer()
        Assert.True(TCP.IsPortOpen(peerIP, 445))
        Assert.False(TCP.IsPortOpen(peerIP, 446))
    End Sub

End Class
