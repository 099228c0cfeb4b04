''' <summary>
''' Reads hardware identifiers from the local machine's WMI: processor IDs, BIOS serial numbers and
''' versions, and baseboard serial numbers. Each function opens its own WMI connection and joins the
''' matching property of every returned instance into one string. No state is shared between the
''' functions, and each returns an empty string when its query finds no instances.
''' </summary>
Module Module2
    Function CpuId() As String
        Dim computer As String = "."
        ' The "." host in the moniker points the connection at the local computer's root\cimv2
        ' namespace.
        Dim wmi = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & computer & "\root\cimv2")
        Dim processors = wmi.ExecQuery("Select * from Win32_Processor")
        Dim cpu_ids As String = ""
        For Each cpu In processors
            cpu_ids = cpu_ids & cpu.ProcessorId()
        Next
        If cpu_ids.Length > 0 Then
            cpu_ids = cpu_ids.Substring(2)
        End If
        Return cpu_ids
    End Function 'CpuId

    Function BiosId() As String
        Dim computer As String = "."
        Dim wmi = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & computer & "\root\cimv2")
        Dim bioses = wmi.ExecQuery("Select * from Win32_Bios")
        Dim bios_ids As String = ""
        Dim bios_vers As String = ""
        For Each bios In bioses
            bios_ids = bios_ids & ",      " & bios.serialnumber
            bios_vers = bios_vers & ",      " & bios.version
        Next
        ' With one BIOS, serial S1 and version V1, both lists start as a comma plus six spaces.
        ' Trimming two characters leaves "     S1" and "     V1". These are joined into "     S1
        ' V1".
        If bios_ids.Length > 0 Then
            bios_ids = bios_ids.Substring(2)
        End If
        If bios_vers.Length > 0 Then
            bios_ids = bios_ids & bios_vers.Substring(2)
        End If
        Return bios_ids
    End Function 'BiosId

    Function SystemSerialNumber() As String

        Dim objWMIService As Object = GetObject("WinMgmts:")
        Dim sn As String = ""
        Dim objItems As Object = objWMIService.InstancesOf("Win32_BaseBoard")
        For Each objItem As Object In objItems
            sn = sn & objItem.SerialNumber
        Next
        ' The length check keeps Substring from running on an empty string when no baseboard
        ' instance is returned.
        If sn.Length > 0 Then
            sn = sn.Substring(2)
        End If
        Return sn
    End Function 'SystemSerialNumber
End Module
