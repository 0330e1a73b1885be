' Stand-in for the Windows Media Format SDK wrapper (WMFSDKWrapper), which needs Windows' own
' media libraries: the metadata editor reads the file's tags and properties with TagLibSharp and
' answers GetAttributeByName as the SDK does.
Namespace WMFSDKWrapper

    Public Enum WMT_ATTR_DATATYPE
        WMT_TYPE_DWORD = 0
        WMT_TYPE_STRING = 1
        WMT_TYPE_BINARY = 2
        WMT_TYPE_QWORD = 4
    End Enum

    Public Interface IWMMetadataEditor
        Function Open(ByVal pwszFilename As String) As UInteger
        Function Close() As UInteger
    End Interface

    Public Interface IWMHeaderInfo3
        Function GetAttributeByName(ByRef pwStreamNum As UInt16, ByVal pszName As String, ByRef pType As WMT_ATTR_DATATYPE, ByVal pValue As Byte(), ByRef pcbLength As UInt16) As UInteger
    End Interface

    Public Class WMFSDKFunctions
        Public Shared Function WMCreateEditor(ByRef ppEditor As IWMMetadataEditor) As UInteger
            ppEditor = New MetadataEditor
            Return 0
        End Function
    End Class

    Friend Class MetadataEditor
        Implements IWMMetadataEditor, IWMHeaderInfo3

        Private Const E_FILE_NOT_FOUND As UInteger = &H80070002UI
        Private Const E_NOT_OPEN As UInteger = &HC00D001CUI
        Private Const ASF_E_NOTFOUND As UInteger = &HC00D07F0UI

        Private Attributes As Dictionary(Of String, Object)

        ''' <summary>
        ''' Reads the tags; a file that is missing or can't be read gives an error code.
        ''' </summary>
        Public Function Open(ByVal pwszFilename As String) As UInteger Implements IWMMetadataEditor.Open
            Try
                Using f As TagLib.File = TagLib.File.Create(pwszFilename)
                    Attributes = New Dictionary(Of String, Object)
                    Dim t As TagLib.Tag = f.Tag
                    If Len(t.FirstPerformer) > 0 Then Attributes("Author") = t.FirstPerformer
                    If Len(t.Title) > 0 Then Attributes("Title") = t.Title
                    If Len(t.Album) > 0 Then Attributes("WM/AlbumTitle") = t.Album
                    If Len(t.FirstGenre) > 0 Then Attributes("WM/Genre") = t.FirstGenre
                    If Len(t.FirstComposer) > 0 Then Attributes("WM/Composer") = t.FirstComposer
                    If t.Year > 0 Then Attributes("WM/Year") = CStr(t.Year)
                    If t.Track > 0 Then Attributes("WM/Track") = CUInt(t.Track - 1)
                    Attributes("bitrate") = CUInt(f.Properties.AudioBitrate * 1000)
                    Attributes("Duration") = CULng(f.Properties.Duration.Ticks)
                End Using
                Return 0
            Catch ex As Exception
                Return E_FILE_NOT_FOUND
            End Try
        End Function

        Public Function Close() As UInteger Implements IWMMetadataEditor.Close
            Attributes = Nothing
            Return 0
        End Function

        ''' <summary>
        ''' With no buffer, sets the type and the length in bytes; with one, fills it too. Strings
        ''' are UTF-16 with their terminating zero, DWORDs and QWORDs little-endian.
        ''' </summary>
        Public Function GetAttributeByName(ByRef pwStreamNum As UInt16, ByVal pszName As String, ByRef pType As WMT_ATTR_DATATYPE, ByVal pValue As Byte(), ByRef pcbLength As UInt16) As UInteger Implements IWMHeaderInfo3.GetAttributeByName
            If Attributes Is Nothing Then Return E_NOT_OPEN
            If Not Attributes.ContainsKey(pszName) Then Return ASF_E_NOTFOUND
            Dim value As Object = Attributes(pszName)
            Dim bytes As Byte()
            If TypeOf value Is String Then
                pType = WMT_ATTR_DATATYPE.WMT_TYPE_STRING
                bytes = System.Text.Encoding.Unicode.GetBytes(CStr(value) & ChrW(0))
            ElseIf TypeOf value Is UInteger Then
                pType = WMT_ATTR_DATATYPE.WMT_TYPE_DWORD
                bytes = BitConverter.GetBytes(CUInt(value))
            Else
                pType = WMT_ATTR_DATATYPE.WMT_TYPE_QWORD
                bytes = BitConverter.GetBytes(CULng(value))
            End If
            If pValue IsNot Nothing Then Array.Copy(bytes, pValue, Math.Min(bytes.Length, pValue.Length))
            pcbLength = CUShort(bytes.Length)
            Return 0
        End Function
    End Class

End Namespace
