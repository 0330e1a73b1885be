' Reads the tags of a Windows Media file into a MusicFileInfo through the Windows Media Format SDK
' wrapper. GetAttributes creates a metadata editor, opens the file and treats the editor as
' IWMHeaderInfo3. It then asks GetAttributeByName for each attribute by name and keeps a value
' only when the returned data type matches the one expected. String values go through
' ConvertToString. Option Strict Off allows implicit narrowing such as assigning Val's Double to
' Year.
Option Strict Off
Option Explicit On
Public Class WMFSDKCalls

    ''' <summary>
    ''' The MusicFileInfo is returned in every case. When either HRESULT is nonzero, its fields keep
    ''' the values New gave them.
    ''' </summary>
    Public Shared Function GetAttributes(ByVal filename As String) As MusicFileInfo
        Dim t As String
        Dim attributeValue As Byte()
        Dim success As Integer
        Dim metadataEditor As WMFSDKWrapper.IWMMetadataEditor
        Dim headerInfo As WMFSDKWrapper.IWMHeaderInfo3
        Dim mfi As New MusicFileInfo
        Dim hr As UInteger = WMFSDKWrapper.WMFSDKFunctions.WMCreateEditor(metadataEditor)
        ' A zero HRESULT means success. Every later step runs only on zero. Failure codes lie
        ' above Int32's range, so only whether it is zero is kept.
        success = If(hr = 0, 0, 1)
        Dim pType As WMFSDKWrapper.WMT_ATTR_DATATYPE
        If success = 0 Then
            hr = metadataEditor.Open(filename)
            success = If(hr = 0, 0, 1)
            If success = 0 Then
                headerInfo = CType(metadataEditor, WMFSDKWrapper.IWMHeaderInfo3)
                ' Get Bitrate
                attributeValue = GetAttributeByName(headerInfo, "bitrate", pType)
                ' A short or Nothing array makes ToUInt32 throw, and Bitrate becomes 0. The same
                ' holds for Track below.
                If (pType = WMFSDKWrapper.WMT_ATTR_DATATYPE.WMT_TYPE_DWORD) Then
                    Try
                        mfi.Bitrate = Convert.ToInt64(System.BitConverter.ToUInt32(attributeValue, 0))
                    Catch
                        mfi.Bitrate = 0
                    End Try
                End If

                'Get Album Title
                attributeValue = GetAttributeByName(headerInfo, "WM/AlbumTitle", pType)
                If (pType = WMFSDKWrapper.WMT_ATTR_DATATYPE.WMT_TYPE_STRING) Then
                    mfi.AlbumTitle = ConvertToString(attributeValue)
                End If

                'Get Genre
                attributeValue = GetAttributeByName(headerInfo, "WM/Genre", pType)
                If pType = WMFSDKWrapper.WMT_ATTR_DATATYPE.WMT_TYPE_STRING Then
                    mfi.Genre = ConvertToString(attributeValue)
                End If

                'Get Author
                attributeValue = GetAttributeByName(headerInfo, "Author", pType)
                If pType = WMFSDKWrapper.WMT_ATTR_DATATYPE.WMT_TYPE_STRING Then
                    mfi.Authors = ConvertToString(attributeValue)
                End If

                'Get Track
                attributeValue = GetAttributeByName(headerInfo, "WM/Track", pType)
                If (pType = WMFSDKWrapper.WMT_ATTR_DATATYPE.WMT_TYPE_DWORD) Then
                    Try
                        mfi.Track = Convert.ToInt64(System.BitConverter.ToUInt32(attributeValue, 0))
                        ' The stored number is one above the value read, so a tag of 0 gives track
                        ' 1.
                        mfi.Track += 1
                    Catch
                        mfi.Track = 0
                    End Try
                End If

                'Get Title
                attributeValue = GetAttributeByName(headerInfo, "Title", pType)
                If (pType = WMFSDKWrapper.WMT_ATTR_DATATYPE.WMT_TYPE_STRING) Then
                    mfi.Title = ConvertToString(attributeValue)
                End If

                'Get Year
                attributeValue = GetAttributeByName(headerInfo, "WM/Year", pType)
                If (pType = WMFSDKWrapper.WMT_ATTR_DATATYPE.WMT_TYPE_STRING) Then
                    t = ConvertToString(attributeValue)
                    ' An empty year is skipped because Year is an Integer. Val reads the leading
                    ' number, so a full date such as "1973-03-01" gives 1973.
                    If Len(t) > 0 Then mfi.Year = Val(t)
                End If

                'Get Composer
                attributeValue = GetAttributeByName(headerInfo, "WM/Composer", pType)
                If (pType = WMFSDKWrapper.WMT_ATTR_DATATYPE.WMT_TYPE_STRING) Then
                    mfi.Composers = ConvertToString(attributeValue)
                End If

                'Get Duration
                attributeValue = GetAttributeByName(headerInfo, "Duration", pType)
                If (pType = WMFSDKWrapper.WMT_ATTR_DATATYPE.WMT_TYPE_QWORD) Then
                    ' The raw QWORD is kept as a Decimal, with no scaling.
                    mfi.Duration = Convert.ToDecimal(System.BitConverter.ToUInt64(attributeValue, 0))
                End If

                'Get TOC
                attributeValue = GetAttributeByName(headerInfo, "WM/MCDI", pType)
                If (pType = WMFSDKWrapper.WMT_ATTR_DATATYPE.WMT_TYPE_BINARY) Then
                    ' This gives hex pairs joined by hyphens, so bytes 1 and 175 give "01-AF". The
                    ' spare byte that GetAttributeByName allocates adds a final "-00".
                    mfi.TOC = BitConverter.ToString(attributeValue, 0)
                End If
            End If
            ' Close runs whenever the editor was created, whether or not Open succeeded.
            metadataEditor.Close()
        End If
        Return mfi
    End Function

    ''' <summary>
    ''' Stream number 0 asks for file-level attributes. The first call passes Nothing and only
    ''' learns the size in bufferSize. The second call fills a buffer of that size.
    ''' </summary>
    Private Shared Function GetAttributeByName(ByVal headerInfo As WMFSDKWrapper.IWMHeaderInfo3, ByVal name As String, ByRef pType As WMFSDKWrapper.WMT_ATTR_DATATYPE) As Byte()
        Dim hr As Integer
        Dim i As UInteger
        Dim success As Integer
        Dim bufferSize As UInt16

        Try
            Dim index As UInt16 = 0
            i = headerInfo.GetAttributeByName(index, name, pType, Nothing, bufferSize)
            ' Convert.ToInt32 throws on an HRESULT above Int32's range, so those failures reach
            ' the catch and get a one-byte array. A nonzero code within range falls through, and
            ' the function returns Nothing.
            success = Convert.ToInt32(i)
            If success = 0 Then
                hr = Convert.ToInt32(bufferSize)
                ' New Byte(hr) holds hr + 1 bytes, so a reported size of 6 gives a 7-byte array.
                Dim pValue As Byte() = New Byte(hr) {}
                i = headerInfo.GetAttributeByName(index, name, pType, pValue, bufferSize)
                success = System.Convert.ToInt32(i)
                If success = 0 Then
                    Return pValue
                End If
            End If
        Catch e As Exception
            Return New Byte(0) {}
        End Try

    End Function

    ''' <summary>
    ''' A leading FE FF or FF FE picks big- or little-endian UTF-16 and is skipped. Otherwise the
    ''' bytes are read as pairs in BitConverter's byte order.
    ''' </summary>
    Private Shared Function ConvertToString(ByVal value As Byte()) As String
        If value.Length = 0 Then
            Return ""
        Else
            ' A one-byte array, such as the one the catch returns, fails this test, and the
            ' function returns Nothing.
            If value.Length >= 2 Then
                If value(0) = &HFE AndAlso value(1) = &HFF Then
                    Return New String(System.Text.Encoding.BigEndianUnicode.GetChars(value, 2, value.Length - 2))
                ElseIf value(0) = &HFF AndAlso value(1) = &HFE Then
                    Return New String(System.Text.Encoding.Unicode.GetChars(value, 2, value.Length - 2))
                Else
                    Dim charIndex As Integer
                    Dim unicodeValue As New System.Text.StringBuilder(value.Length \ 2)

                    ' Stopping at Length - 4 drops the null terminator and the spare byte. For
                    ' example, "AB" arrives as 41 00 42 00 00 00 plus the spare byte, so Length is
                    ' 7, and indices 0 and 2 give "AB".
                    For charIndex = 0 To value.Length - 4 Step 2
                        unicodeValue.Append(System.BitConverter.ToChar(value, charIndex))

                    Next charIndex
                    Return unicodeValue.ToString()
                End If
            Else

            End If
        End If

    End Function


End Class
