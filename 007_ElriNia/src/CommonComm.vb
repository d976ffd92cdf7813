Imports C1.C1Zip

Public Module CommonComm

    Public Const DATA_SIZE As Integer = 64000
    Private Const TIMEOUT As Integer = 30000
    ''' <summary>
    ''' When False, CompressString and DeCompressString only convert to and from base64, without
    ''' zipping.
    ''' </summary>
    Private m_compress As Boolean = True

    Public g_in_data As New System.Text.StringBuilder

    Public Enum HASH_TYPE
        SHA1
        SHA256
        SHA384
        SHA512
        MD5
    End Enum

    '
    ' Compute a Cryptographic hash of the given plain-text string. At this point, byte arrays are
    ' easier to work with and give more flexibility (i.e. maybe in the future the user will want 
    ' to use pure byte input instead of having input always as string).
    '
    'Parameters:
    '    plainText    Plain text to be hashed. The function assumes that the plain text is UTF-8 
    '                 encoded.
    '    hashAlgorithm
    '                 Hashing algorithm.  Allowed values are: MD5, SHA1, SHA256, SHA384 
    '                 and SHA512 (if any other value is specified, MD5 hashing algorithm will 
    '                 be used).
    '    saltBytes    Salt bytes.  This parameter may be null, in which case a random salt value 
    '                 will be generated.
    'Returns:
    '    Hash value formatted as a base64-encoded string.
    '
    Public Function ComputeHash( _
                ByVal plainText As String, _
                Optional ByVal hashAlgorithm As HASH_TYPE = HASH_TYPE.SHA512, _
                Optional ByVal saltBytes() As Byte = Nothing _
                ) As String

        Dim start_time As Double = DateAndTime.Timer

        ' If salt is not specified, generate it.
        If saltBytes Is Nothing Then
            ' Define min and max salt sizes.
            Dim minSaltSize As Integer = 4
            Dim maxSaltSize As Integer = 8

            ' Generate a random number for the size of the salt.
            Dim random As New Random()
            ' Random.Next excludes the upper bound, so the salt is 4 to 7 bytes.
            Dim saltSize As Integer = random.Next(minSaltSize, maxSaltSize)

            ' Allocate a byte array, which will hold the salt.
            saltBytes = New Byte(saltSize - 1) {}

            ' Initialize a random number generator.
            Dim rng As New System.Security.Cryptography.RNGCryptoServiceProvider()

            ' Fill the salt with cryptographically strong byte values.
            rng.GetNonZeroBytes(saltBytes)
        End If
        ' Convert plain text into a byte array.
        Dim plainTextBytes() As Byte = System.Text.Encoding.UTF8.GetBytes(plainText)

        ' Allocate array, which will hold plain text and salt.
        Dim plainTextWithSaltBytes() As Byte = New Byte(plainTextBytes.Length + saltBytes.Length - 1) {}

        ' Copy plain text bytes into resulting array.
        Dim i As Integer
        For i = 0 To plainTextBytes.Length - 1
            plainTextWithSaltBytes(i) = plainTextBytes(i)
        Next i

        ' Append salt bytes to the resulting array.
        For i = 0 To saltBytes.Length - 1
            ' The salt follows the text bytes. For example, "abc" plus a 6-byte salt gives 9
            ' bytes, with the salt at 3..8.
            plainTextWithSaltBytes(plainTextBytes.Length + i) = saltBytes(i)
        Next i

        ' Because we support multiple hashing algorithms, we must define
        ' hash object as a common (abstract) base class. We will specify the
        ' actual hashing algorithm class later during object creation.
        Dim hash As System.Security.Cryptography.HashAlgorithm

        ' Initialize appropriate hashing algorithm class.
        Select Case hashAlgorithm
            Case HASH_TYPE.SHA1
                hash = New System.Security.Cryptography.SHA1Managed

            Case HASH_TYPE.SHA256
                hash = New System.Security.Cryptography.SHA256Managed

            Case HASH_TYPE.SHA384
                hash = New System.Security.Cryptography.SHA384Managed

            Case HASH_TYPE.SHA512
                hash = New System.Security.Cryptography.SHA512Managed

            Case Else
                ' This covers MD5 and any value outside the enum.
                hash = New System.Security.Cryptography.MD5CryptoServiceProvider
        End Select

        ' Compute hash value of our plain text with appended salt.
        Dim hashBytes() As Byte = hash.ComputeHash(plainTextWithSaltBytes)

        ' Create array which will hold hash and original salt bytes.
        Dim hashWithSaltBytes() As Byte = New Byte(hashBytes.Length + _
                                        saltBytes.Length - 1) {}

        ' Copy hash bytes into resulting array.
        For i = 0 To hashBytes.Length - 1
            ' The output is the hash followed by the salt. VerifyHash depends on this order to cut
            ' the salt back off. For example, SHA512 gives 64 + 6 = 70 bytes, which is 96 base64
            ' characters.
            hashWithSaltBytes(i) = hashBytes(i)
        Next i

        ' Append salt bytes to the result.
        For i = 0 To saltBytes.Length - 1
            hashWithSaltBytes(hashBytes.Length + i) = saltBytes(i)
        Next i

        ' Convert result into a base64-encoded string.
        Dim hashValue As String = Convert.ToBase64String(hashWithSaltBytes)

        ' Return the result.
        Return hashValue

    End Function

    '
    ' Compares a hash of the specified plain text value to a given hash
    ' value. Plain text is hashed with the same salt value as the original hash.
    '
    'Parameters:
    '    plainText    Plain text to be verified against the specified hash. The function
    '                 assumes that the plain text is UTF-8 encoded.
    '    hashAlgorithm
    '                 Hashing algorithm.  Allowed values are: MD5, SHA1, SHA256, SHA384 
    '                 and SHA512.
    '    hashString   Base64-encoded hash value produced by ComputeHash function. 
    '                 This value includes the original salt appended to it.
    'Returns:
    '    If computed hash mathes the specified hash, the return value is true; otherwise, the 
    '    return value is false.
    '
    Public Function VerifyHash(ByVal plainText As String, ByVal hashAlgorithm As HASH_TYPE, ByVal hashString As String) As Boolean
        ' Beep only signals; verification still goes on.
        If plainText = "" Or hashString = "" Then Beep()
        Dim result As Boolean
        Dim start_time As Double = DateAndTime.Timer
        ' Convert base64-encoded hash value into a byte array.

        Try
            ' Invalid base64 throws and ends in the Catch, so the result stays False.
            Dim hashWithSaltBytes() As Byte = Convert.FromBase64String(hashString)

            ' We must know size of hash (without salt).
            Dim hashSizeInBits As Integer

            ' Size of hash is based on the specified algorithm.
            Select Case hashAlgorithm
                ' These sizes must equal the digest lengths of the algorithms ComputeHash picks
                ' for the same value.
                Case HASH_TYPE.SHA1
                    hashSizeInBits = 160

                Case HASH_TYPE.SHA256
                    hashSizeInBits = 256

                Case HASH_TYPE.SHA384
                    hashSizeInBits = 384

                Case HASH_TYPE.SHA512
                    hashSizeInBits = 512

                Case HASH_TYPE.MD5
                    hashSizeInBits = 128
            End Select

            ' Convert size of hash from bits to bytes.
            Dim hashSizeInBytes As Integer = hashSizeInBits / 8

            ' Make sure that the specified hash value is long enough.
            If hashWithSaltBytes.Length < hashSizeInBytes Then
                VerifyHash = False
            End If

            ' Allocate array to hold original salt bytes retrieved from hash.
            Dim saltBytes() As Byte = New Byte(hashWithSaltBytes.Length - hashSizeInBytes - 1) {}

            ' Copy salt from the end of the hash to the new array.
            Dim i As Integer
            ' Everything after the hash bytes is salt. For example, 70 bytes with SHA512 gives 64
            ' hash bytes and 6 salt bytes.
            For i = 0 To saltBytes.Length - 1
                saltBytes(i) = hashWithSaltBytes(hashSizeInBytes + i)
            Next i

            ' Compute a new hash string.
            Dim expectedHashString As String = ComputeHash(plainText, hashAlgorithm, saltBytes)

            ' If the computed hash matches the specified hash,
            ' the plain text value must be correct.
            result = (hashString = expectedHashString)
        Catch exp As Exception
            ' Any failure is written to debug output and reported as False.
            Debug.WriteLine(exp.ToString)
        End Try
        Return result

    End Function

    ''' <summary>
    ''' Returns "" when zipping fails, because the Catch is empty.
    ''' </summary>
    Public Function CompressString(ByVal str As String) As String
        Dim start_time As Double = DateAndTime.Timer
        ' Without compression the text is encoded with Encoding.Default. The zipped path goes
        ' through the StreamWriter's UTF-8 instead.
        If Not m_compress Then Return System.Convert.ToBase64String(System.Text.Encoding.Default.GetBytes(str))
        CompressString = ""
        Try
            Dim outputStream As New IO.MemoryStream
            Dim outputComp As New C1ZStreamWriter(outputStream)
            Dim outputWriter As New IO.StreamWriter(outputComp)
            outputWriter.Write(str)
            ' Close moves the buffered text into the zip stream and finishes it before the buffer is read.
            outputWriter.Close()
            CompressString = System.Convert.ToBase64String(outputStream.ToArray)
        Catch exp As Exception

        End Try
    End Function
    ''' <summary>
    ''' The bytes are decoded to text with Encoding.Default before zipping, so the round trip gives
    ''' back a String, not bytes.
    ''' </summary>
    Public Function CompressString(ByVal byte_data As Byte()) As String
        Dim start_time As Double = DateAndTime.Timer
        ' Without compression the raw bytes are encoded directly, with no text decoding.
        If Not m_compress Then Return System.Convert.ToBase64String(byte_data)
        CompressString = ""
        Try
            Dim outputStream As New IO.MemoryStream
            Dim outputComp As New C1ZStreamWriter(outputStream)
            Dim outputWriter As New IO.StreamWriter(outputComp)
            outputWriter.Write(System.Text.Encoding.Default.GetString(byte_data))
            outputWriter.Close()
            CompressString = System.Convert.ToBase64String(outputStream.ToArray)
        Catch exp As Exception

        End Try

    End Function

    ''' <summary>
    ''' The input must come from CompressString with the same m_compress setting. Returns "" when
    ''' decoding or unzipping fails.
    ''' </summary>
    Public Function DeCompressString(ByVal buffer As String) As String
        DeCompressString = ""
        If Not m_compress Then Return System.Text.Encoding.Default.GetString(System.Convert.FromBase64String(buffer))
        Dim start_time As Double = DateAndTime.Timer
        Try
            Dim inputStream As New IO.MemoryStream(System.Convert.FromBase64String(buffer))

            Dim inputComp As New C1ZStreamReader(inputStream)
            ' StreamReader reads UTF-8 by default, which matches the StreamWriter used in
            ' CompressString.
            Dim inputReader As New IO.StreamReader(inputComp)

            DeCompressString = inputReader.ReadToEnd
        Catch exp As Exception

        End Try
    End Function

End Module

''' <summary>
''' The timeout is in seconds and is checked only when timed_out is read.
''' </summary>
Public Class CTimeOut
    Private m_time_started As Date
    Private m_timeout As Integer
    Private m_timed_out As Boolean
    Private m_failed As Boolean

    Public Sub New(ByVal timeout As Integer)
        m_timed_out = False
        m_failed = False
        m_timed_out = False
        m_timeout = timeout
        m_time_started = Date.Now
    End Sub
    ''' <summary>
    ''' Restarts the clock and clears both flags.
    ''' </summary>
    Public Sub Reset(ByVal timeout As Integer)
        m_timed_out = False
        m_failed = False
        m_timeout = timeout
        m_time_started = Date.Now
    End Sub
    Public ReadOnly Property timed_out() As Boolean
        Get
            ' Once set, the flag stays set until Reset, and the clock is no longer read.
            If Not m_timed_out Then
                Dim check_time As TimeSpan = Date.Now.Subtract(m_time_started)
                ' Int truncates, so a timeout of 30 trips only after 31 whole seconds. 30.9
                ' seconds gives 30, which is not greater than 30.
                If Int(check_time.TotalSeconds) > m_timeout Then
                    m_timed_out = True
                    m_failed = True
                End If
            End If
            Return m_timed_out
        End Get
    End Property
    ''' <summary>
    ''' m_failed is set only inside timed_out. It stays False until timed_out is read after expiry.
    ''' </summary>
    Public ReadOnly Property failed() As Boolean
        Get
            Return m_failed
        End Get
    End Property
End Class
