''' <summary>
''' Provides a 128-bit xorshift generator that maps its two ULong state words to integers in a
''' range, and a store of named byte arrays kept in a zip archive. The archive starts as a temporary
''' file copied from an embedded resource and gains one entry per AddEntry call. ZipToBase64 exports
''' that file as Base64, while Base64ToZip swaps in an in-memory archive that GetEntry then reads
''' instead. CreateNewZip must run before AddEntry and ZipToBase64.
''' </summary>
Public Class XorShift128plus
    ''' <summary>
    ''' Generator state; Next replaces both words on each call, and two zero words would stay zero.
    ''' </summary>
    Private state0, state1 As ULong
    Dim Uint64Max As ULong = ULong.MaxValue

    Public Sub New()
        Dim oProcess As System.Diagnostics.Process = System.Diagnostics.Process.GetCurrentProcess()
        Dim r As New System.Random
        ' The divisors start at 2: MaxValue / 1 as a Double rounds up to 2^64, beyond ULong.
        state0 = CULng(Uint64Max / r.Next(2, 777777))
        ' Adding the process CPU time, in microseconds, makes the second word vary between runs.
        state1 = CULng(Uint64Max / r.Next(2, 333333) + oProcess.TotalProcessorTime.TotalMilliseconds * 1000)
    End Sub

    Public Sub New(ByVal SEED0 As ULong, ByVal SEED1 As ULong)
        state0 = SEED0
        state1 = SEED1
    End Sub


    Public WriteOnly Property SEED0() As ULong
        Set(ByVal value As ULong)
            state0 = value
        End Set
    End Property

    Public WriteOnly Property SEED1() As ULong
        Set(ByVal value As ULong)
            state1 = value
        End Set
    End Property


    Function [Next](ByVal Min As Integer, ByVal max As Integer) As Integer
        'Take the seed values that are uniformly distributed in ULong
        'state0<>state1 or Error
        'There is only one or never 0 or Error
        'And the search range (max-min + 1) * (-)
        'by rounding down the fractional part to make the integer value is uniformly distributed

        Dim x As ULong = state0
        Dim y As ULong = state1

        ' One xorshift step: the old second word moves to state0, and state1 becomes a
        ' shift-and-XOR mix of both old words.
        state0 = y
        x = x Xor (x << 23)
        x = x Xor (x >> 17)
        x = x Xor y
        x = x Xor (y >> 26)
        state1 = x

        Dim s0, s1, r As ULong
        ' Computes r = (state0 + state1) mod 2^64 without an overflowing add. s0 is 2^64 minus the
        ' larger word and s1 is the smaller, so s1 >= s0 exactly when the sum wraps. For example,
        ' state0 = 2^64 - 5 and state1 = 10 give s0 = 5, s1 = 10, r = 5.
        If state0 >= state1 Then
            s0 = Uint64Max - state0 + 1UL
            s1 = state1
        Else
            s0 = Uint64Max - state1 + 1UL
            s1 = state0
        End If

        If s1 >= s0 Then
            r = s1 - s0
        Else
            r = state0 + state1
        End If
        ' Scales r / Uint64Max, a Double from 0 to 1, onto the span. For example, Min 0, max 10
        ' and r at half of Uint64Max give 0 + Floor(5) = 5; max itself comes back only when r is
        ' at, or within rounding of, Uint64Max.
        Return Min + CInt(Math.Floor((max - Min) * (r / Uint64Max)))
    End Function

End Class

Public Class ZipPicture
    Private ZipPath As String = Nothing
    Private ZipArchive As System.IO.Compression.ZipArchive = Nothing
    Private EntryCount As Integer = 0

    Public ReadOnly Property Count As Integer
        Get
            Return EntryCount
        End Get
    End Property

    Public Sub CreateNewZip()
        'テンポラリーZipファイルを作成する
        'EXEに埋め込まれたリソースのtemp.zipをテンポラリーファイルにコピーする
        Dim Asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim strm As IO.Stream = Asm.GetManifestResourceStream("CamoMate.temp.zip")
        Dim b As New IO.BinaryReader(strm)
        Dim data As Byte() = b.ReadBytes(CInt(strm.Length))
        b.Close()

        '書き込む Zip ファイルの名前を決める
        ZipPath = IO.Path.GetTempFileName
        '読み込んだバイナリデータをtempファイルとして書き込む
        IO.File.WriteAllBytes(ZipPath, data)
        ' The resource archive is copied as it is, so Count covers only entries added after this
        ' call.
        EntryCount = 0
    End Sub

    Public Sub AddEntry(ByVal Image As Byte(), ByVal EntryName As String)
        'ZIPファイルに、bytes配列のデータをEntryNameという名前で圧縮して書き込む
        Using archive As System.IO.Compression.ZipArchive = System.IO.Compression.ZipFile.Open(ZipPath, System.IO.Compression.ZipArchiveMode.Update)
            Dim entry As System.IO.Compression.ZipArchiveEntry = archive.CreateEntry(EntryName, System.IO.Compression.CompressionLevel.Fastest)
            'エントリの内容を書き込む
            Dim entryStrm As IO.Stream = entry.Open()
            entryStrm.Write(Image, 0, Image.Length)
            entryStrm.Close()
            entryStrm.Dispose()
        End Using
        ' The archive above is closed by its Using; GetEntry opens the file as it is then.
        ZipArchive = Nothing
        EntryCount += 1
    End Sub

    Public Function ZipToBase64(ByVal enc As System.Text.Encoding) As String
        Dim fs As New System.IO.FileStream(ZipPath, IO.FileMode.Open, IO.FileAccess.Read)
        Dim dt(CInt(fs.Length) - 1) As Byte
        fs.Read(dt, 0, CInt(fs.Length))
        fs.Close()
        fs.Dispose()
        Return Convert.ToBase64String(dt)
    End Function

    Public Sub Base64ToZip(ByVal Base64String As String)
        Dim DecBase64 As Byte() = Convert.FromBase64String(Base64String)
        Dim DecodedMemory As New IO.MemoryStream(DecBase64)
        ' With leaveOpen True, the MemoryStream outlives the archive; GetEntry reads this archive
        ' until AddEntry clears it.
        ZipArchive = New System.IO.Compression.ZipArchive(DecodedMemory, IO.Compression.ZipArchiveMode.Read, True)
    End Sub

    Public Function GetEntry(ByVal EntryName As String) As Byte()
        'ZIPファイル内のEntryNameという名前の圧縮ファイルを取り出す
        Dim data As Byte()
        If ZipArchive Is Nothing Then
            ' Reads the whole temporary file into memory, so the file itself is not held open.
            ZipArchive = New System.IO.Compression.ZipArchive(New IO.MemoryStream(IO.File.ReadAllBytes(ZipPath)), IO.Compression.ZipArchiveMode.Read)
        End If

        For Each entry As System.IO.Compression.ZipArchiveEntry In ZipArchive.Entries
            ' Matches on Name, the file-name part of the entry path. The first match wins, and
            ' Nothing is returned when none matches.
            If entry.Name = EntryName Then
                Dim strm As IO.Stream = entry.Open
                ReDim data(CInt(entry.Length) - 1)
                Dim total As Integer = 0
                Dim readCount As Integer
                Do
                    ' Read may return fewer bytes than asked for, so the loop continues until the
                    ' entry length is filled or the stream ends.
                    readCount = strm.Read(data, total, CInt(entry.Length) - total)
                    total += readCount
                Loop While readCount > 0 AndAlso total < CInt(entry.Length)
                strm.Dispose()
                Return data
            End If
        Next
        Return Nothing
    End Function

    Public Sub Dispose()
        If ZipPath IsNot Nothing Then
            If IO.File.Exists(ZipPath) Then
                IO.File.Delete(ZipPath)
            End If
        End If
        If ZipArchive IsNot Nothing Then
            ZipArchive.Dispose()
        End If
    End Sub

End Class
