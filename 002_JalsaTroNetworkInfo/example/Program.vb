Imports JalsaTro.NetworkInfo

''' <summary>
''' NetworkInfo example: lists the local IPv4 networks, then asks the host given on the command
''' line for its MAC, NetBIOS details and an open port, and wakes it with a magic packet.
''' Usage: NetworkInfoExample.exe ip [port]
''' </summary>
Module Program

    Sub Main(ByVal args As String())
        Dim ip As String = args(0)
        Dim port As Integer = If(args.Length > 1, CInt(args(1)), 445)

        For Each s As Status.IpStatus In Status.GetAllIPv4Status
            Console.WriteLine("{0}: {1} - {2}, {3} addresses", s.IpAddress, s.NetworkAddress, s.BroadcastAddress,
                              Calc.GetIpCount(s.NetworkAddress, s.BroadcastAddress) + 1)
        Next

        Dim strMac As String = Mac.GetPhysicalAddress(ip)
        Console.WriteLine("MAC of {0}: {1}", ip, strMac)
        Dim info As Nbt.NbtInfo = Nbt.GetNbtInfo(ip)
        Console.WriteLine("NBT: computer {0}, workgroup {1}, OS {2}", info.ComputerName, info.WorkGroup, info.OS)
        Console.WriteLine("TCP port {0} open: {1}", port, TCP.IsPortOpen(ip, port))
        Console.WriteLine("Wake-on-LAN sent: {0}", MagicPacket.SendMagicPacket(ip, 9, strMac, "-"))
    End Sub

End Module
