Imports System.IO

''' <summary>
''' The file and folder facts that ScanDirAndFile's scans test.
''' </summary>
Class MyClsGetFileInfo
    Public Shared Function IsHiddenDir(ByVal DirPath As String) As Boolean
        Return (New DirectoryInfo(DirPath).Attributes And FileAttributes.Hidden) = FileAttributes.Hidden
    End Function

    Public Shared Function IsSysDir(ByVal DirPath As String) As Boolean
        Return (New DirectoryInfo(DirPath).Attributes And FileAttributes.System) = FileAttributes.System
    End Function

    ''' <summary>
    ''' True for a folder that is one of the system's special folders (Desktop, Templates, My
    ''' Music ...), which is kept even when empty. Special folders this system lacks are "" and
    ''' match nothing.
    ''' </summary>
    Public Shared Function isSpecialFolderName(ByVal DirPath As String) As Boolean
        Dim strFolder As String
        For Each ObjFolder As Environment.SpecialFolder In [Enum].GetValues(GetType(Environment.SpecialFolder))
            strFolder = Environment.GetFolderPath(ObjFolder)
            If strFolder <> "" AndAlso String.Compare(strFolder.TrimEnd("\"c, "/"c), DirPath.TrimEnd("\"c, "/"c), True) = 0 Then Return True
        Next
        Return False
    End Function

    Public Shared Function IsSysFile(ByVal FilePath As String) As Boolean
        Return (File.GetAttributes(FilePath) And FileAttributes.System) = FileAttributes.System
    End Function

    Public Shared Function IsReadOnlyFile(ByVal FilePath As String) As Boolean
        Return (File.GetAttributes(FilePath) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly
    End Function

    ''' <summary>
    ''' The size in KB, not rounded, so that only an empty file gives 0. For example, 1536 bytes
    ''' give 1.5.
    ''' </summary>
    Public Shared Function GetFileSize(ByVal FilePath As String) As Double
        Return New FileInfo(FilePath).Length / 1024
    End Function
End Class

Class MyClsIcon
    Public Enum IconSize
        SmallIcon = 16
    End Enum

    ''' <summary>
    ''' The icon associated with a file, at the given size. A folder or a drive root, for which
    ''' Icon.ExtractAssociatedIcon throws here, gets a drawn disk. strExtra is not read; callers
    ''' pass "".
    ''' </summary>
    Public Shared Function GetDefaultIcon(ByVal FilePath As String, ByVal SizeType As IconSize, ByVal strExtra As String) As Image
        Dim s As Integer = SizeType
        Try
            Return New Bitmap(Icon.ExtractAssociatedIcon(FilePath).ToBitmap, s, s)
        Catch
        End Try
        Dim bmpDisk As New Bitmap(s, s)
        Using g As Graphics = Graphics.FromImage(bmpDisk)
            g.FillRectangle(Brushes.Silver, 0, s \ 4, s - 1, s \ 2)
            g.DrawRectangle(Pens.DimGray, 0, s \ 4, s - 1, s \ 2)
            g.FillRectangle(Brushes.LimeGreen, s - 4, s \ 2, 2, 2)
        End Using
        Return bmpDisk
    End Function
End Class

''' <summary>
''' Deletes, recycles or moves a file or a whole folder. Each returns 0 on success and 1 on
''' failure (a missing item fails too).
''' </summary>
Class FileOperate
    Public Shared Function ShellDirectDelete(ByVal ItemPath As String) As Integer
        Return DeleteItem(ItemPath, FileIO.RecycleOption.DeletePermanently)
    End Function

    ''' <summary>
    ''' Where there is no Recycle Bin (as here) this deletes.
    ''' </summary>
    Public Shared Function ShellDelToRecycled(ByVal ItemPath As String) As Integer
        Return DeleteItem(ItemPath, FileIO.RecycleOption.SendToRecycleBin)
    End Function

    Private Shared Function DeleteItem(ByVal ItemPath As String, ByVal Recycle As FileIO.RecycleOption) As Integer
        Try
            If Directory.Exists(ItemPath) Then
                FileIO.FileSystem.DeleteDirectory(ItemPath, FileIO.UIOption.OnlyErrorDialogs, Recycle)
            Else
                FileIO.FileSystem.DeleteFile(ItemPath, FileIO.UIOption.OnlyErrorDialogs, Recycle)
            End If
            Return 0
        Catch
            Return 1
        End Try
    End Function

    ''' <summary>
    ''' Moves the item into the folder DestDir, which is made when missing; an item of the same
    ''' name there is not replaced, and the move fails. DestDir must be a full path: "" or a
    ''' relative one would resolve against the working folder.
    ''' </summary>
    Public Shared Function ShellMove(ByVal ItemPath As String, ByVal DestDir As String) As Integer
        Try
            If Not Path.IsPathRooted(DestDir) Then Return 1
            If Directory.Exists(ItemPath) Then
                FileIO.FileSystem.MoveDirectory(ItemPath, Path.Combine(DestDir, Path.GetFileName(ItemPath)))
            Else
                FileIO.FileSystem.MoveFile(ItemPath, Path.Combine(DestDir, Path.GetFileName(ItemPath)))
            End If
            Return 0
        Catch
            Return 1
        End Try
    End Function
End Class
