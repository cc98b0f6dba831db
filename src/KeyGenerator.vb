Imports System.Security.Cryptography
Imports System.Text
Imports System.Management
''' <summary>
''' Holds the licence keys and licence flags as module-wide state. The machine-bound HKey is the
''' root, and the student and full licence keys are each a SHA-256 hash of it.
''' </summary>
Module KeyGenerator
    Public HKey As String
    Public LKey As String
    Public StudentKey As String
    Public ComplexKey As String
    Public isTrial As Boolean
    Public IsExpired As Boolean
    Public IsStudent As Boolean
    Public IsFullVersion As Boolean
    Public installationDate As Date
    Public thresholdDate As Date
    ''' <summary>
    ''' Set once, when the module is first used, so it does not advance if the program stays open
    ''' past midnight.
    ''' </summary>
    Public today As Date = Date.Today
    Private Const LSecretKey As String = "<FULL_LICENSE_SECRET>"
    Private Const HSecretKey As String = "<HARDWARE_KEY_SECRET>"
    Private Const StudentSecretKey As String = "<STUDENT_LICENSE_SECRET>"

    ''' <summary>
    ''' Hashes the UTF-8 bytes of the input and returns the 32-byte digest as 64 lowercase hex
    ''' characters, two per byte; for example a byte of 10 becomes "0a" and 255 becomes "ff".
    ''' </summary>
    Public Function CalculateSHA256Hash(combinedData As String) As String
        Using sha256 As SHA256 = SHA256.Create()
            ' Convert the combined data string to a byte array
            Dim combinedDataBytes As Byte() = Encoding.UTF8.GetBytes(combinedData)

            ' Compute the hash value
            Dim hashBytes As Byte() = sha256.ComputeHash(combinedDataBytes)

            ' Convert the hash bytes to a string representation
            Dim stringBuilder As New StringBuilder()
            For i As Integer = 0 To hashBytes.Length - 1
                stringBuilder.Append(hashBytes(i).ToString("x2"))
            Next
            Return stringBuilder.ToString()
        End Using
    End Function

    ''' <summary>
    ''' Builds the hardware string from the UUID of Win32_ComputerSystemProduct followed by the
    ''' ProcessorId of Win32_Processor, taking only the first instance each query returns.
    ''' </summary>
    Public Function GetSystemInfo() As String
        Dim systemData As New StringBuilder()

        Try
            ' Get the UUID (Universally Unique Identifier) of the computer (WMI is required)
            Dim uuidSearcher As ManagementObjectSearcher = New ManagementObjectSearcher("SELECT * FROM Win32_ComputerSystemProduct")
            Dim uuid As String = ""
            For Each uuidManagementObject As ManagementObject In uuidSearcher.Get()
                uuid = uuidManagementObject("UUID").ToString()
                Exit For
            Next
            Dim cpuId As String = ""

            ' Get the Processor ID of the CPU
            Dim cpuSearcher As ManagementObjectSearcher = New ManagementObjectSearcher("SELECT * FROM Win32_Processor")
            For Each cpuManagementObject As ManagementObject In cpuSearcher.Get()
                cpuId = cpuManagementObject("ProcessorId").ToString()
                Exit For
            Next
            systemData.Append(uuid)
            systemData.Append(cpuId)
        Catch ex As Exception
            ' Handle any exceptions that might occur
        End Try

        ' Any WMI error, including a property that comes back empty and fails on ToString, is
        ' swallowed before either value is appended, so the caller then gets an empty string
        ' rather than an exception.
        Return systemData.ToString()
    End Function

    ''' <summary>
    ''' HKey must be computed first because the student and full licence keys are both hashed from
    ''' it.
    ''' </summary>
    Public Sub GenerateKeys()

        HKey = GenerateHKey()
        StudentKey = GenerateStudentKey(HKey, StudentSecretKey)
        LKey = GenerateLicenseKey(HKey, LSecretKey)

    End Sub

    Public Function GenerateHKey() As String
        ' Get your current system information
        Dim systemInfo As String = GetSystemInfo()

        ' Combine the secret key with the system information and calculate the hash
        Dim combinedData As String = systemInfo & HSecretKey
        Return CalculateSHA256Hash(combinedData)

    End Function

    ''' <summary>
    ''' The parameter hides the module constant of the same name, so the value passed in is what
    ''' gets hashed: SHA-256 of the HKey hex text followed by that secret.
    ''' </summary>
    Public Function GenerateStudentKey(hKey As String, StudentSecretKey As String) As String
        Dim combinedData As String = hKey & StudentSecretKey
        Return CalculateSHA256Hash(combinedData)
    End Function

    Public Function GenerateLicenseKey(hKey As String, LSecretKey As String) As String
        Return CalculateSHA256Hash(hKey & LSecretKey)
    End Function

End Module
