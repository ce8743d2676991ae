Imports System.IO

Module Module3

    ' Read by ScanDirAndFile's AllowScan; set from Config.ini when frmJunkCleaner loads, and by
    ' the options dialog's OK.
    Public blnSkipSysFiles As Boolean
    Public blnSkipReadOnly As Boolean

    Public ObjMyClsAccessINI As New MyClsAccessINI

    ''' <summary>
    ''' Reads and writes "Key=Value" lines under "[Section]" lines. Section and key names ignore
    ''' case, and spaces around them and around the value are dropped.
    ''' </summary>
    Class MyClsAccessINI
        ''' <summary>
        ''' Returns "" when the file, the section or the key is missing.
        ''' </summary>
        Public Function INIRead(ByVal INIFile As String, ByVal Section As String, ByVal Key As String) As String
            Dim strSection As String = ""
            If Not File.Exists(INIFile) Then Return ""
            For Each strLine As String In File.ReadAllLines(INIFile)
                strLine = strLine.Trim
                If strLine.StartsWith("[") And strLine.EndsWith("]") Then
                    strSection = strLine.Substring(1, strLine.Length - 2).Trim
                ElseIf String.Compare(strSection, Section, True) = 0 And strLine.IndexOf("=") > 0 Then
                    If String.Compare(strLine.Substring(0, strLine.IndexOf("=")).Trim, Key, True) = 0 Then
                        Return strLine.Substring(strLine.IndexOf("=") + 1).Trim
                    End If
                End If
            Next
            Return ""
        End Function

        ''' <summary>
        ''' Replaces the key's line, or adds it at the end of its section, or adds the section at
        ''' the end of the file. The file is made when it is missing.
        ''' </summary>
        Public Sub INIWrite(ByVal INIFile As String, ByVal Section As String, ByVal Key As String, ByVal Value As String)
            Dim Lines As New Collections.Generic.List(Of String)
            Dim intSection As Integer = -1, intKey As Integer = -1, intEnd As Integer
            If File.Exists(INIFile) Then Lines.AddRange(File.ReadAllLines(INIFile))
            intEnd = Lines.Count
            For i As Integer = 0 To Lines.Count - 1
                Dim strLine As String = Lines(i).Trim
                If strLine.StartsWith("[") And strLine.EndsWith("]") Then
                    If intSection >= 0 Then intEnd = i : Exit For
                    If String.Compare(strLine.Substring(1, strLine.Length - 2).Trim, Section, True) = 0 Then intSection = i
                ElseIf intSection >= 0 And strLine.IndexOf("=") > 0 Then
                    If String.Compare(strLine.Substring(0, strLine.IndexOf("=")).Trim, Key, True) = 0 Then intKey = i
                End If
            Next
            If intKey >= 0 Then
                Lines(intKey) = Key & "=" & Value
            ElseIf intSection >= 0 Then
                ' Before the blank lines that end the section.
                Do While intEnd > intSection + 1 AndAlso Lines(intEnd - 1).Trim = ""
                    intEnd -= 1
                Loop
                Lines.Insert(intEnd, Key & "=" & Value)
            Else
                Lines.Add("[" & Section & "]")
                Lines.Add(Key & "=" & Value)
            End If
            File.WriteAllLines(INIFile, Lines.ToArray)
        End Sub
    End Class

    ''' <summary>
    ''' The drive's type in the words frmJunkCleaner.getDrive compares: it lists only "Local Disk"
    ''' and "Removeable Disk".
    ''' </summary>
    Public Function GetADriveType(ByVal strDrive As String) As String
        Try
            Select Case New DriveInfo(strDrive).DriveType
                Case DriveType.Fixed : Return "Local Disk"
                Case DriveType.Removable : Return "Removeable Disk"
                Case DriveType.CDRom : Return "CD-ROM Disc"
                Case DriveType.Network : Return "Network Drive"
                Case DriveType.Ram : Return "RAM Disk"
            End Select
        Catch
        End Try
        Return "Unknown"
    End Function

    ''' <summary>
    ''' Whole MB, for example "1,024". Throws for a drive that is not ready.
    ''' </summary>
    Public Function GetDiskTotalSpacMB(ByVal strDrive As String) As String
        Return Format(New DriveInfo(strDrive).TotalSize \ 1048576, "###,###,##0")
    End Function

    Public Function GetDiskFreeSpacMB(ByVal strDrive As String) As String
        Return Format(New DriveInfo(strDrive).AvailableFreeSpace \ 1048576, "###,###,##0")
    End Function

    Class MyClsListViewSet
        ''' <summary>
        ''' Checks (True) or unchecks (False) every row.
        ''' </summary>
        Public Shared Sub UnOrChkAll(ByVal lv As ListView, ByVal blnChecked As Boolean)
            For Each ObjLVI As ListViewItem In lv.Items
                ObjLVI.Checked = blnChecked
            Next
        End Sub
    End Class

    ' The list and column of the last sort, so that a second click on that column reverses it.
    Private LastSortList As ListView
    Private LastSortColumn As Integer
    Private blnLastDescending As Boolean

    ''' <summary>
    ''' Sorts the rows by the clicked column, ascending; clicking the same column again sorts it
    ''' descending, and so on. The sorter is removed afterwards, so rows added later (by a scan)
    ''' go to the end as before.
    ''' </summary>
    Public Sub sortListView(ByVal lv As ListView, ByVal e As ColumnClickEventArgs)
        If lv Is LastSortList And e.Column = LastSortColumn Then
            blnLastDescending = Not blnLastDescending
        Else
            blnLastDescending = False
        End If
        LastSortList = lv
        LastSortColumn = e.Column
        lv.ListViewItemSorter = New MyClsListViewSorter(e.Column, blnLastDescending)
        lv.Sort()
        lv.ListViewItemSorter = Nothing
    End Sub

    ''' <summary>
    ''' Numbers (such as the "Size(KB)" column) compare by value and come before text; text
    ''' compares ignoring case. A row without the column counts as "".
    ''' </summary>
    Class MyClsListViewSorter
        Implements Collections.IComparer
        Private intColumn As Integer
        Private blnDescending As Boolean

        Public Sub New(ByVal Column As Integer, ByVal Descending As Boolean)
            intColumn = Column
            blnDescending = Descending
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements Collections.IComparer.Compare
            Dim strX As String = ColumnText(x), strY As String = ColumnText(y)
            Dim dblX, dblY As Double
            Dim blnX As Boolean = Double.TryParse(strX, dblX), blnY As Boolean = Double.TryParse(strY, dblY)
            If blnX And blnY Then
                Compare = dblX.CompareTo(dblY)
            ElseIf blnX Or blnY Then
                Compare = If(blnX, -1, 1)
            Else
                Compare = String.Compare(strX, strY, True)
            End If
            If blnDescending Then Compare = -Compare
        End Function

        Private Function ColumnText(ByVal Item As Object) As String
            If intColumn < CType(Item, ListViewItem).SubItems.Count Then Return CType(Item, ListViewItem).SubItems(intColumn).Text
            Return ""
        End Function
    End Class
End Module
