' Reads registry values, on the local or another machine, through the WMI class StdRegProv in the
' root\default namespace instead of the Win32 registry API. Each typed Get function names the
' StdRegProv method for its value kind and passes it to GetValue, or to GetValueAlt when explicit
' credentials are given. Both connect, invoke that method and, on a zero return code, hand back
' what WMI wrote into the fourth argument; otherwise they return the caller's default. The
' successful flag is set from the return code, while connection errors surface as exceptions
' rather than through it.
Imports System.Management

Public Module Registry

    ''' <summary>
    ''' Default registry hives 
    ''' </summary>
    Public Enum HKey As UInteger
        ''' <summary>
        ''' These are the predefined hive handle values, passed to StdRegProv as its hDefKey
        ''' argument.
        ''' </summary>
        CLASSES_ROOT = &H80000000UI
        CURRENT_USER = &H80000001UI
        LOCAL_MACHINE = &H80000002UI
        USERS = &H80000003UI
        CURRENT_CONFIG = &H80000005UI
        DYN_DATA = &H80000006UI
    End Enum

    Public Function GetString(server As String, root As HKey, keyPath As String, valueName As String, ByRef successful As Boolean, Optional DefaultValue As String = Nothing) As String
        ' DirectCast needs the boxed result to be exactly a String; a failed lookup yields
        ' DefaultValue, which is Nothing unless one is given.
        Return DirectCast(GetValue(server, root, keyPath, valueName, "GetStringValue", DefaultValue, successful), String)
    End Function

    Public Function GetExpandedString(server As String, root As HKey, keyPath As String, valueName As String, ByRef successful As Boolean, Optional DefaultValue As String = Nothing) As String
        Return DirectCast(GetValue(server, root, keyPath, valueName, "GetExpandedStringValue", DefaultValue, successful), String)
    End Function

    Public Function GetMultiString(server As String, root As HKey, keyPath As String, valueName As String, ByRef successful As Boolean, Optional DefaultValue As String() = Nothing) As String()
        Return DirectCast(GetValue(server, root, keyPath, valueName, "GetMultiStringValue", DefaultValue, successful), String())
    End Function

    Public Function GetDWord(server As String, root As HKey, keyPath As String, valueName As String, ByRef successful As Boolean, Optional DefaultValue As UInteger = 0) As UInt32
        ' StdRegProv returns DWORD data as UInt32, which matches the cast, and the UInteger
        ' default boxes to that same type.
        Return DirectCast(GetValue(server, root, keyPath, valueName, "GetDWORDValue", DefaultValue, successful), UInt32)
    End Function

    Public Function GetQWord(server As String, root As HKey, keyPath As String, valueName As String, ByRef successful As Boolean, Optional DefaultValue As UInteger = 0) As UInt64
        ' The UInteger default is widened with CULng first, because DirectCast to UInt64 would
        ' fail on a boxed UInteger when the lookup fails and the default comes back.
        Return DirectCast(GetValue(server, root, keyPath, valueName, "GetQWORDValue", CULng(DefaultValue), successful), UInt64)
    End Function

    Public Function GetBinary(server As String, root As HKey, keyPath As String, valueName As String, ByRef successful As Boolean, Optional DefaultValue As Byte() = Nothing) As Byte()
        Return DirectCast(GetValue(server, root, keyPath, valueName, "GetBinaryValue", DefaultValue, successful), Byte())
    End Function

    Public Function GetBinaryAlt(AltUser As String, AltPass As String, server As String, root As HKey, keyPath As String, valueName As String, ByRef successful As Boolean, Optional DefaultValue As Byte() = Nothing) As Byte()
        ' This works like GetBinary, but the connection logs on as AltUser with AltPass.
        Return DirectCast(GetValueAlt(server, root, keyPath, valueName, "GetBinaryValue", DefaultValue, successful, AltUser, AltPass), Byte())
    End Function

    Private Function GetValue(server As String, root As HKey, keyPath As String, valueName As String, getMethod As String, DefaultValue As Object, ByRef successful As Boolean) As Object

        ' StdRegProv is reached in the root\default namespace of the machine named by server.
        Dim configurationManagementPath As New ManagementPath("root\default") With {.Server = server}

        ' PacketPrivacy encrypts the DCOM traffic, and Impersonate lets the provider read the
        ' registry with the caller's rights.
        Dim configurationManagementConnection As New ConnectionOptions() With {
            .Authentication = AuthenticationLevel.PacketPrivacy,
            .Impersonation = ImpersonationLevel.Impersonate,
            .EnablePrivileges = True
        }

        Dim configurationManagementScope As New ManagementScope(configurationManagementPath, configurationManagementConnection)

        ' Connect throws when the host cannot be reached or access is denied. Nothing here catches
        ' it, so successful keeps whatever value the caller passed in.
        configurationManagementScope.Connect()

        Using configurationManagementClass As New ManagementClass(configurationManagementScope, New ManagementPath("StdRegProv"), New ObjectGetOptions())
            ' Get binds the class definition so that InvokeMethod can resolve the method by name.
            configurationManagementClass.Get()

            ' The order follows StdRegProv's signature: hive, subkey, value name, then an out slot
            ' that InvokeMethod fills back into this array.
            Dim parameters() As Object = {root, keyPath, valueName, Nothing}

            Dim result As UInt32 = DirectCast(configurationManagementClass.InvokeMethod(getMethod, parameters), UInt32)

            ' StdRegProv reports 0 for success; any other code, such as one for a missing key or
            ' value, sends the caller's default back.
            successful = (result = 0)

            ' Returning from inside Using still disposes the ManagementClass.
            If successful Then Return parameters(3)
        End Using
        Return DefaultValue
    End Function

    Private Function GetValueAlt(server As String, root As HKey, keyPath As String, valueName As String, getMethod As String, DefaultValue As Object, ByRef successful As Boolean, Altuser As String, AltPass As String) As Object

        Dim configurationManagementPath As New ManagementPath("root\default") With {.Server = server}

        Dim configurationManagementConnection As New ConnectionOptions() With {
            .Authentication = AuthenticationLevel.PacketPrivacy,
            .Impersonation = ImpersonationLevel.Impersonate,
            .EnablePrivileges = True
        }

        Dim configurationManagementScope As New ManagementScope(configurationManagementPath, configurationManagementConnection)
        ' Credentials are set on the scope's options before Connect, which is when they are used;
        ' WMI rejects explicit credentials on a connection to the local machine.
        configurationManagementScope.Options.Username = Altuser
        configurationManagementScope.Options.Password = AltPass


        configurationManagementScope.Connect()

        Using configurationManagementClass As New ManagementClass(configurationManagementScope, New ManagementPath("StdRegProv"), New ObjectGetOptions())
            configurationManagementClass.Get()

            Dim parameters() As Object = {root, keyPath, valueName, Nothing}

            Dim result As UInt32 = DirectCast(configurationManagementClass.InvokeMethod(getMethod, parameters), UInt32)

            successful = (result = 0)

            If successful Then Return parameters(3)
        End Using
        Return DefaultValue
    End Function

End Module
