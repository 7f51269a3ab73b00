' STAND-IN for the ActiveLock3_6NET licensing library, which no package registry serves.
' It holds only the members SyriLio calls, and it always refuses: Acquire reports that there is
' no valid license, and Register rejects every key. It never grants a license.

''' <summary>
''' Creates the licensing object.
''' </summary>
Public Class Globals
    Public Function NewInstance() As _IActiveLock
        Return New ActiveLock()
    End Function
End Class

''' <summary>
''' The enums that the licence set-up assigns.
''' </summary>
Public NotInheritable Class IActiveLock
    Public Enum ALLicenseKeyTypes
        alsRSA = 1
    End Enum
    Public Enum ALTrialTypes
        trialNone = 0
    End Enum
    Public Enum ALTrialHideTypes
        trialHiddenFolder = 1
    End Enum
    Public Enum ALTrialWarningTypes
        trialWarningPersistent = 1
    End Enum
    Public Enum ALLockTypes
        lockNone = 0
    End Enum
    Public Enum LicStoreType
        alsFile = 1
    End Enum
    Public Enum ALLicenseFileTypes
        alsLicenseFileEncrypted = 1
    End Enum
End Class

''' <summary>
''' Source of licence events; nothing is raised by the stand-in.
''' </summary>
Public Class ActiveLockEventNotifier
End Class

Public Interface _IActiveLock
    Property SoftwareName As String
    Property SoftwareVersion As String
    Property SoftwarePassword As String
    Property SoftwareCode As String
    Property KeyStorePath As String
    Property LicenseKeyType As IActiveLock.ALLicenseKeyTypes
    Property TrialType As IActiveLock.ALTrialTypes
    Property TrialHideType As IActiveLock.ALTrialHideTypes
    Property TrialWarning As IActiveLock.ALTrialWarningTypes
    Property LockType As IActiveLock.ALLockTypes
    Property KeyStoreType As IActiveLock.LicStoreType
    Property LicenseFileType As IActiveLock.ALLicenseFileTypes
    ReadOnly Property EventNotifier As ActiveLockEventNotifier
    Sub Init(ByVal AppPath As String, ByRef AutoLicString As String)
    Sub Acquire(ByRef strMsg As String, ByRef strRemainingTrialDays As String, ByRef strRemainingTrialRuns As String,
                ByRef strTrialLength As String, ByRef strUsedDays As String, ByRef strExpirationDate As String,
                ByRef strRegisteredUser As String, ByRef strRegisteredLevel As String, ByRef strLicenseClass As String,
                ByRef strMaxCount As String, ByRef strLicenseFileType As String, ByRef strDescr As String)
    Function InstallationCode(ByVal User As String, ByVal License As Object) As String
    Sub Register(ByVal LibKey As String, ByVal User As String)
End Interface

Friend Class ActiveLock
    Implements _IActiveLock

    Public Property SoftwareName As String Implements _IActiveLock.SoftwareName
    Public Property SoftwareVersion As String Implements _IActiveLock.SoftwareVersion
    Public Property SoftwarePassword As String Implements _IActiveLock.SoftwarePassword
    Public Property SoftwareCode As String Implements _IActiveLock.SoftwareCode
    Public Property KeyStorePath As String Implements _IActiveLock.KeyStorePath
    Public Property LicenseKeyType As IActiveLock.ALLicenseKeyTypes Implements _IActiveLock.LicenseKeyType
    Public Property TrialType As IActiveLock.ALTrialTypes Implements _IActiveLock.TrialType
    Public Property TrialHideType As IActiveLock.ALTrialHideTypes Implements _IActiveLock.TrialHideType
    Public Property TrialWarning As IActiveLock.ALTrialWarningTypes Implements _IActiveLock.TrialWarning
    Public Property LockType As IActiveLock.ALLockTypes Implements _IActiveLock.LockType
    Public Property KeyStoreType As IActiveLock.LicStoreType Implements _IActiveLock.KeyStoreType
    Public Property LicenseFileType As IActiveLock.ALLicenseFileTypes Implements _IActiveLock.LicenseFileType
    Public ReadOnly Property EventNotifier As New ActiveLockEventNotifier Implements _IActiveLock.EventNotifier

    ''' <summary>
    ''' Init does nothing here, and AutoLicString comes back exactly as passed; in ActiveLock, Init
    ''' prepares the licence store at KeyStorePath before Acquire can check a licence.
    ''' </summary>
    Public Sub Init(ByVal AppPath As String, ByRef AutoLicString As String) Implements _IActiveLock.Init
    End Sub

    Public Sub Acquire(ByRef strMsg As String, ByRef strRemainingTrialDays As String, ByRef strRemainingTrialRuns As String,
                       ByRef strTrialLength As String, ByRef strUsedDays As String, ByRef strExpirationDate As String,
                       ByRef strRegisteredUser As String, ByRef strRegisteredLevel As String, ByRef strLicenseClass As String,
                       ByRef strMaxCount As String, ByRef strLicenseFileType As String, ByRef strDescr As String) Implements _IActiveLock.Acquire
        Throw New InvalidOperationException("There is no valid license for " & SoftwareName & " " & SoftwareVersion & ".")
    End Sub

    ''' <summary>
    ''' A code for this installation, from the product name, its version and the machine's name.
    ''' </summary>
    Public Function InstallationCode(ByVal User As String, ByVal License As Object) As String Implements _IActiveLock.InstallationCode
        Using sha As Security.Cryptography.SHA256 = Security.Cryptography.SHA256.Create()
            ' User and License are ignored, so the code depends only on name, version and machine
            ' name. One machine therefore always gets the same 44-character Base64 string, from
            ' the 32-byte SHA-256 digest. ActiveLock's own installation code also carries the user
            ' name given.
            Dim hash As Byte() = sha.ComputeHash(Text.Encoding.UTF8.GetBytes(SoftwareName & "|" & SoftwareVersion & "|" & Environment.MachineName))
            Return Convert.ToBase64String(hash)
        End Using
    End Function

    Public Sub Register(ByVal LibKey As String, ByVal User As String) Implements _IActiveLock.Register
        Throw New InvalidOperationException("The liberation key is not valid.")
    End Sub
End Class
