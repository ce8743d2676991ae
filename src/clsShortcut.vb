Imports System.IO
Imports System.Text

Module clsShortcut
    ''' <summary>
    ''' A shell link (.lnk) file. There is no COM here, so the target is read from the file
    ''' itself: the LinkInfo block holds the local base path (or the network share) and the
    ''' common path suffix that together make the target.
    ''' </summary>
    Public Class ShellShortcut
        Private strTarget As String = ""

        ''' <summary>
        ''' A file that is not a shell link, or too short, throws here. A link without LinkInfo
        ''' (one that names its target only through an ID list) keeps an empty Path.
        ''' </summary>
        Public Sub New(ByVal LinkFile As String)
            Dim b() As Byte = File.ReadAllBytes(LinkFile)
            If BitConverter.ToInt32(b, 0) <> &H4C Then Throw New InvalidDataException("Not a shell link: " & LinkFile)
            Dim LinkFlags As Integer = BitConverter.ToInt32(b, &H14)
            Dim pos As Integer = &H4C
            ' HasLinkTargetIDList: the ID list comes first and is skipped.
            If (LinkFlags And 1) <> 0 Then pos += 2 + BitConverter.ToUInt16(b, pos)
            ' HasLinkInfo
            If (LinkFlags And 2) = 0 Then Exit Sub
            Dim InfoFlags As Integer = BitConverter.ToInt32(b, pos + 8)
            ' A header of &H24 bytes or more adds Unicode offsets for both strings, at 28 and 32.
            Dim blnUnicode As Boolean = BitConverter.ToInt32(b, pos + 4) >= &H24
            Dim strSuffix As String = ReadString(b, pos, If(blnUnicode, 32, 24), blnUnicode)
            If (InfoFlags And 1) <> 0 Then
                ' VolumeIDAndLocalBasePath, for example "C:\Program Files\" & "app.exe".
                strTarget = ReadString(b, pos, If(blnUnicode, 28, 16), blnUnicode) & strSuffix
            ElseIf (InfoFlags And 2) <> 0 Then
                ' CommonNetworkRelativeLinkAndPathSuffix: the share name, then the suffix.
                Dim cnrl As Integer = pos + BitConverter.ToInt32(b, pos + 20)
                strTarget = ReadString(b, cnrl, 8, False) & "\" & strSuffix
            End If
        End Sub

        ''' <summary>
        ''' Reads the zero-terminated string whose offset, counted from intBase, is stored at
        ''' intBase + intField.
        ''' </summary>
        Private Function ReadString(ByVal b() As Byte, ByVal intBase As Integer, ByVal intField As Integer, ByVal blnUnicode As Boolean) As String
            Dim intStart As Integer = intBase + BitConverter.ToInt32(b, intBase + intField)
            Dim intEnd As Integer = intStart
            If blnUnicode Then
                Do While b(intEnd) <> 0 Or b(intEnd + 1) <> 0
                    intEnd += 2
                Loop
                Return Encoding.Unicode.GetString(b, intStart, intEnd - intStart)
            End If
            intEnd = Array.IndexOf(b, CByte(0), intStart)
            Return Encoding.Default.GetString(b, intStart, intEnd - intStart)
        End Function

        ''' <summary>
        ''' The target the link names, or "" when it names none that can be read.
        ''' </summary>
        Public ReadOnly Property Path() As String
            Get
                Return strTarget
            End Get
        End Property
    End Class
End Module
