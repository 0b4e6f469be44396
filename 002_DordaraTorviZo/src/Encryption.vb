Imports System.IO
Imports System.Security.Cryptography
Public Module Encryption

    'MD5 =================================================================================================
    Public Function hash_generator(ByVal hash_type As String, ByVal file_name As String)
        ' Returns the hex string from PrintByteArray. For any hash_type other than md5, sha1 or
        ' sha256 (compared case-insensitively) it shows a message box and returns False, so
        ' callers must check the type of the result.
        Dim fs As FileStream
        Dim hash_algorithm
        Dim hash_string
        If hash_type.ToLower = "md5" Then
            hash_algorithm = MD5.Create()
        ElseIf hash_type.ToLower = "sha1" Then
            hash_algorithm = SHA1.Create()
        ElseIf hash_type.ToLower = "sha256" Then
            hash_algorithm = SHA256.Create()
        Else
            MsgBox("Unknown type of hash : " & hash_type, MsgBoxStyle.Critical)
            Return False
        End If
        ' FileShare.ReadWrite lets a file that another process still has open for writing be
        ' hashed. Errors from opening or reading are not caught here and reach the caller.
        fs = New FileStream(file_name, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
        ' ComputeHash reads from the current position to the end, so the position must be zero for
        ' the whole file to be covered.
        fs.Position = 0
        Dim hash_bytes As Byte() = hash_algorithm.ComputeHash(fs)
        hash_string = StringManipulation.PrintByteArray(hash_bytes)
        fs.Close()
        Return hash_string
    End Function
    Public Function md5_hash(ByVal file_name As String)
        Return hash_generator("md5", file_name)
    End Function

    'SHA 1 =================================================================================================
    Public Function sha1_hash(ByVal file_name As String)
        Return hash_generator("sha1", file_name)
    End Function

    'SHA 256 =================================================================================================
    Public Function sha256_hash(ByVal file_name As String)
        Return hash_generator("sha256", file_name)
    End Function

    'NOT AES :( ==================================
    '======================
    'CRC 32
    '======================
    Public Function CRC32_hash(ByVal sFileName As String) As String
        ' Any failure, including a missing file, makes this return an empty string.
        Try
        Dim FS As New FileStream(sFileName, FileMode.Open, FileAccess.Read, FileShare.Read, 8192) ' BufferSize is key to speed here!

        'A Dim statement is an executable statement that declares and allocates storage space for one or more variables. The Dim statement is used at module, class, structure, procedure, or block level. When used at module, class, or structure level, the Dim statement declares class-level or module-level variables. When used within a procedure or block, it declares local variables.
        'A variable is a name that represents a storage location in memory whose value can be set and retrieved in code. When you declare a variable, you specify its name, type, and declared scope. The declared scope (namespace, module, class, structure, procedure, block, or statement) determines its accessibility (visibility) to other code within your program. The name and declared scope collectively apply to each variable that you create with a single One or more declarations.
        'https://msdn.microsoft.com/en-us/library/bwd179yc.aspx
        'You can use the Function procedure to declare the name, parameters, and code that form the body of a Function procedure. You can use the Exit Function statement to exit a Function procedure at any point before reaching its End Function statement.
        'I dim as variables local variables needed for function
        Dim dwPolynomial As Integer = -306674912 'EDB88320
        Dim i, r, dwCrc As Integer
        ' Only entries 0 to 255 are filled. The buffer below holds 4097 bytes, but each read fills
        ' at most 4096.
        Dim dwCrcTable(256) As Integer 'lookup table
        Dim bBuffer(4096) As Byte 'stores read bytes
        Dim dwBuffSize, nResult As Integer
        dwBuffSize = 4096

        ' CRC-32 starts with all bits set, and the result is inverted with Not at the end.
        dwCrc = -1

        'fetches a crc table
        For i = 0 To 255
            r = i
            For j As Integer = 8 To 1 Step -1
                If (r And 1) Then
                    ' The >> operator on Integer is arithmetic, so this emulates a logical shift
                    ' right by one. Clearing bit 0 makes the division exact, and the mask clears
                    ' the sign bit. For example, -2 becomes 2147483647.
                    r = ((r And -2) \ 2L) And Integer.MaxValue
                    r = r Xor dwPolynomial
                Else
                    r = ((r And -2) \ 2L) And Integer.MaxValue
                End If
            Next
            dwCrcTable(i) = r
        Next

        nResult = FS.Read(bBuffer, 0, dwBuffSize)

        While (nResult > 0) 'read file through nResult. Equals bytes read into buffer?
            For n As Integer = 0 To nResult - 1 'from file through number read
                ' The table index is the low byte of the running CRC XOR the input byte, so it is
                ' always 0 to 255.
                i = (dwCrc And 255) Xor bBuffer(n)
                ' This is the same emulated logical shift, by 8 bits; the mask 16777215 keeps only
                ' the low 24 bits.
                dwCrc = ((dwCrc And -256) \ 256) And 16777215
                dwCrc = dwCrc Xor dwCrcTable(i)
            Next
            nResult = FS.Read(bBuffer, 0, dwBuffSize)
        End While

        FS.Dispose()
        ' Hex$ gives uppercase digits without leading zeros, so a CRC of 0x0000ABCD comes back as
        ' "ABCD" rather than eight digits.
        Return Hex$(Not (dwCrc))
        Catch ex As Exception
            Return ""
        End Try
    End Function 'CRC32

End Module
